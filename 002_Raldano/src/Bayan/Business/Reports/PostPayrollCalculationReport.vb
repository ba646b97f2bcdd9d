' Produces a report of the audit-log entries written for post-payroll calculation in a chosen pay
' month. getDatasource validates the filters, then asks ST.GetAuditLogView for that mode and month
' with fixed date formats. The layout is loaded from the stored report definition, with master
' page, styles, lexicon and signatures enabled. The filter screen offers only the pay month,
' signature check boxes, colour and A3 printing, and sorting by employee number or name.
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Reports
Imports System.Data.Entity
Imports System.Linq.Dynamic

Namespace Bayan.Business.Reports
Public Class PostPayrollCalculationReport
    Inherits BayanReportBase
#Region "CheckList"

#End Region
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of IEnumerable)
        If Not ValidFilters Then Throw New ReportException
        Dim __Sources As New List(Of IEnumerable)
        ' Only cluster, property, the audit mode and the pay month are passed; the eight arguments
        ' between mode and month are Nothing. The two format strings give day/month/year dates and
        ' day/month/year times on a 24-hour clock.
        __Sources.Add(ST.GetAuditLogView(ClusterCode, PropertyCode, Constants.AuditLogModes.PostPayrollCalculation, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, PayMonth, "dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss"))
        Return __Sources
    End Function
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Function LoadReport() As Byte()
        ' The layout comes from the stored definition selected by
        ' ReportEnum.PostPayrollCalculation.
        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.PostPayrollCalculation)
    End Function
    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' IsNullOrEmpty rejects both Nothing and empty strings for cluster, property and
            ' session, and the pay month must also pass CheckPayMonth.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth) Then Return False
            Return True
        End Get
    End Property

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Private Function GetEmployeeLogDS() As List(Of Object)
        Return Nothing
    End Function

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function
    Public Overrides Sub RegisterDateOptions()
        ' The date selection offers the pay month. It is enabled and also accepts a date outside
        ' the current period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    ''' <summary>
    ''' Grouping, multi-selection, general options and sort-group choices are left empty, so the
    ''' filter screen offers none of them.
    ''' </summary>
    Public Overrides Sub RegisterGroupingOptions()
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
    End Sub

    Public Overrides Sub RegisterOptions()
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        ' Signature choices appear as a check-box list; LoadSignatures returning True brings
        ' signatures into the report.
        Helper.AddOtherOptionsToFilterCriteiraObj(Of Reports.SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, PrintOptions.PrintInColors)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, PrintOptions.A3PaperSize)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The title combines this report's own title with the pay-month detail part.
            Return GetReportMainTitle(ReportEnum.PostPayrollCalculation, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle2 As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property
    Public Overrides ReadOnly Property ApplyLexicon As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property LoadSignatures As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Registers the variables for alternate names, employee name mode, sorting by employee number,
    ''' and date and time formats.
    ''' </summary>
    Public Overrides Sub RegisterVariables()
        AddDisplayAlternateNamesVariable()
        AddEmployeeNamesModeVariable()
        AddSortByEmployeeNumberVariable()
        AddDateAndTimeFormatVeriables()
    End Sub
End Class

End Namespace
