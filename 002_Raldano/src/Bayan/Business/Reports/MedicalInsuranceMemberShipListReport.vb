' Builds the medical insurance membership list report on top of BayanReportBase. The Register
' methods and overridden properties declare which filter, grouping, multi-selection, sorting and
' print options the report offers, and which titles, layout and processing method it uses.
' getDatasource gets its rows from GetMedicalInsuranceMemberShipList. It needs ClusterCode,
' PropertyCode and SessionID to be set before it is called, otherwise it throws.
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Resources
Imports Raldano.Core
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.SqlClient
Imports System.Data.Entity
Imports Raldano.Bayan.Business.Reports.ReportViews
Namespace Bayan.Business.Reports
Partial Public Class MedicalInsuranceMemberShipListReport
    Inherits BayanReportBase
    Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property
    ''' <summary>
    ''' Throws ReportException when ValidFilters is false. Otherwise it returns a list that holds
    ''' exactly one data set, the membership rows, at index 0.
    ''' </summary>
    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        If Me.ValidFilters = False Then
            Throw New ReportException()
        Else
            Dim Source As New List(Of System.Collections.IEnumerable)

            Dim MI As List(Of MedicalInsuranceMemberShipListView) = GetMedicalInsuranceMemberShipList()
            Source.Add(MI)

            Return Source
        End If
    End Function
    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            ' OrElse stops at the first missing value. A null or empty cluster, property or
            ' session makes the filters invalid, which in turn makes getDatasource throw.
            If String.IsNullOrEmpty(ClusterCode) OrElse _
                String.IsNullOrEmpty(PropertyCode) OrElse _
                String.IsNullOrEmpty(SessionID) Then
                Return False
            End If

            Return True
        End Get
    End Property
    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub
    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Function LoadReport() As Byte()
        ' The layout and the main title both use the same ReportEnum value,
        ' MedicalInsuranceMemberShipListReport.
        Return GetReprot(ReportEnum.MedicalInsuranceMemberShipListReport)
    End Function
    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod()
    End Function
    ''' <summary>
    ''' Left empty, so this report registers no date options of its own.
    ''' </summary>
    Public Overrides Sub RegisterDateOptions()

    End Sub
    ''' <summary>
    ''' Register grouping options.
    ''' </summary>
    Public Overrides Sub RegisterGroupingOptions()
        ' The GroupByOptions flags are combined with Or into one value, offering grouping by
        ' employee and by the first three admin unit levels.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.Employee _
                             Or GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel)
    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Uses the same flag pattern, so employees, employee types, admin units and occupations
        ' can each be multi-selected as filters.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj,
                                             MultiSelectionArrays.Employees _
                                             Or MultiSelectionArrays.EmployeeTypes _
                                             Or MultiSelectionArrays.AdminUnits _
                                             Or MultiSelectionArrays.Occupations)
    End Sub
    ''' <summary>
    ''' Register common options that exist in most reports such as: Cluser / property / as of date.
    ''' </summary>
    Public Overrides Sub RegisterOptions()
        Helper.RegisterDefualtOptions(FilterCriteiraObj)
        ' Adds the Hijri dates option on top of the default options.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj,
                                      OptionsEnum.HijriDates)
    End Sub
    Public Overrides Sub RegisterOtherOptions()
        ' The only extra option is employee status.
        AddEmployeeStatusOption()
    End Sub
    ''' <summary>
    ''' Register print option that exist in most reports such as: print option (past or actual) and +- days.
    ''' </summary>
    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub
    ''' <summary>
    ''' Register the common sort option that exists in most reports such as Ascending Descending etc...
    ''' </summary>
    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
    ''' <summary>
    ''' Register the available ordering option on the report.
    ''' </summary>
    Public Overrides Sub RegisterSortingOptions()
        ' Employee number is added before employee name, which sets the order in which the two
        ' sort choices are registered.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj,
                                      ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj,
                                      ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return CStr(GetReportMainTitle(ReportEnum.MedicalInsuranceMemberShipListReport, MainTitleDetailPartEnum.None))
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            ' The first subtitle is built from the EmployeeTypes subtitle kind.
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
End Class
End Namespace
