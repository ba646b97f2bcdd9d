' Supplies the landscape master page. The layout bytes come from the landscape report template,
' and the only data it adds are the logo, company name and user name variables from
' GetCommonVariables. It carries no data sets, filter options or processing method, and it loads
' neither a master page nor styles. ValidFilters needs only the cluster and property codes held in
' FilterCriteiraObj.CommonVeriables.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Utilities = Raldano.Bayan.Base.Utilities
Imports Raldano.Bayan.Reports
Imports System.Collections.Generic
Imports Raldano.Bayan.Business.Reports

Namespace Bayan.Business.Reports
Public Class LandscapeMasterPageReport
    Inherits ReportBaseNew

#Region "Constructors"
    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

#End Region

#Region "Global Overrides"

    Public Overrides Sub ApplyDefaults()
    End Sub
    ''' <summary>
    ''' Always returns a new empty list, so there are no data sets to bind.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        Return New System.Collections.Generic.List(Of System.Collections.IEnumerable)
    End Function

    ''' <summary>
    ''' Returns False, so no master page is requested for this template.
    ''' </summary>
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return False
        End Get
    End Property


    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReportTemplates(ReportOrientation.Landscape)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return False
        End Get
    End Property


    Public Overrides ReadOnly Property ProcessMethod As BaseProcessingMethod
        Get
            Return Nothing
        End Get
    End Property
#End Region

#Region "Filter Criteria Registration"
    ''' <summary>
    ''' Every registration override here is empty, so FilterCriteiraObj gets no date, grouping,
    ''' selection, option, print or sort entries from this class.
    ''' </summary>
    Public Overrides Sub RegisterDateOptions()
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
    End Sub
    
    Public Overrides Sub RegisterOptions()
    End Sub
    
    Public Overrides Sub RegisterOtherOptions()
    End Sub

     Public Overrides Sub RegisterPrintOptions()
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
    End Sub

    Public Overrides Sub RegisterSortingOptions()
    End Sub
#End Region

#Region "Getting Data"
    Public Overrides Sub GetCommonVariables()
        ' One helper call reads all three values for the current cluster, property, user and
        ' alternate-name setting, and each value is then stored under its own variable name.
        Dim GetMasterPageVariables As MasterPageVariablesView = Helper.GetMasterPageVariables(DataContext, FilterCriteiraObj.CommonVeriables.ClusterCode, FilterCriteiraObj.CommonVeriables.PropertyCode, FilterCriteiraObj.CommonVeriables.UserID, FilterCriteiraObj.CommonVeriables.DisplayAlternateNames)
        ReportVariables.Add("ReportLogoVariable", GetMasterPageVariables.ReportLogoVariable)
        ReportVariables.Add("CompanyNameVariable", GetMasterPageVariables.CompanyNameVariable)
        ReportVariables.Add("UserNameVariable", GetMasterPageVariables.UserNameVariable)
    End Sub

#End Region

#Region "Validation "
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Reads the codes from FilterCriteiraObj.CommonVeriables rather than from report
            ' properties. An empty or Nothing cluster or property code makes the result False.
            If (String.IsNullOrEmpty(FilterCriteiraObj.CommonVeriables.ClusterCode)) OrElse (String.IsNullOrEmpty(FilterCriteiraObj.CommonVeriables.PropertyCode)) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

#End Region
End Class
End Namespace
