' Produces the payroll journal voucher by account report. It declares the filter choices the
' report offers, checks that the filter values can be used, and supplies the data, titles, layout
' bytes and report variables to the base report. getDatasource runs only when ValidFilters holds,
' and it returns the one voucher dataset inside a list. GetProcessMethod maps named panels to
' control types and pairs them with the BOT code setups for the current cluster and property,
' which drive grouping by currency and account number.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Reports
Imports Raldano.Core

Namespace Bayan.Business.Reports

Partial Public Class JournalVoucherByAccountReport : Inherits BayanReportBase

#Region "filter data"
    ''' <summary>
    ''' Cached vouch type list. It stays Nothing until the property is first read.
    ''' </summary>
    Private _VouchTypeList As List(Of String)
    Public ReadOnly Property VouchTypeList As List(Of String)
        Get
            ' Built once from the filter criteria in effect at first access. Later changes to the
            ' filters do not rebuild it.
            If _VouchTypeList Is Nothing Then
                _VouchTypeList = GetVouchTypeList(FilterCriteiraObj, Lexicon.GetLexiconText("VouchType"))
            End If
            Return _VouchTypeList
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property FilterMode() As Raldano.Bayan.Business.Reports.FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' Refuses to build data from incomplete filters by throwing ReportException instead of
        ' returning an empty result.
        If Not ValidFilters Then Throw New ReportException()
        Dim result As New List(Of IEnumerable)
        Dim TimeAttendanceBatchSetuipList = GetJournalVoucherByAccountDS()
        ' The returned list always holds exactly one data source, the voucher dataset.
        result.Add(TimeAttendanceBatchSetuipList)
        Return result
    End Function

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get

            ' True only when cluster, property and session are all non-empty and CheckPayMonth
            ' accepts the pay month. For example, an empty SessionID alone makes the filters
            ' invalid.
            Return Not (String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse _
                        String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth))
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
        Return GetReprot(ReportEnum.JournalVoucherByAccount)
    End Function

    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As Reports.BaseProcessingMethod
        ' Each control type gets its own list, keyed through the Item setter, so each one maps to
        ' a single panel name.
        Dim ListOfProcessingMethod As New Dictionary(Of ReportControlType, List(Of String))
        ListOfProcessingMethod.Item(ReportControlType.DetailedHeader) = New List(Of String)
        ListOfProcessingMethod.Item(ReportControlType.SummarizedHeader) = New List(Of String)
        ListOfProcessingMethod.Item(ReportControlType.DetailedData) = New List(Of String)
        ListOfProcessingMethod.Item(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
        ListOfProcessingMethod.Item(ReportControlType.DetailedData).Add("DetailDataBandPanel")
        ListOfProcessingMethod.Item(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")
        ' BOT code setups are reread for the current cluster and property on every call.
        Dim BOTCodeSetupList = ST.GetBOTCodeSetups(ClusterCode, PropertyCode).ToList
        Return New CurrencyAndAccountNumberGroupingReportProcessingMethod(ListOfProcessingMethod, BOTCodeSetupList)
    End Function

    Public Overrides Sub RegisterDateOptions()
        With FilterCriteiraObj.DateSelectionList
            ' The pay month is the only date choice offered, and it accepts months outside the period.
            .Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes() With {.Enable = True, .AcceptDateOutsidePeriod = True}))
        End With
    End Sub

    ''' <summary>
    ''' No grouping, multi-selection, sort-group or sorting choices are registered for this report.
    ''' </summary>
    Public Overrides Sub RegisterGroupingOptions()
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
    End Sub

    Public Overrides Sub RegisterOptions()

        With FilterCriteiraObj
            ' The statistical vouch types option registered here is read back in
            ' RegisterVariables.
            .AddToFilterCriteiraObj(OptionsEnum.StatisticalVouchTypes)
            .AddToFilterCriteiraObj(OptionsEnum.HijriDates)

        End With
    End Sub

    Public Overrides Sub RegisterPrintOptions()

        With FilterCriteiraObj
            .RegisterDefaultPrintOptions()
        End With
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()

    End Sub

    Public Overrides Sub RegisterSortingOptions()

    End Sub

    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' The main title carries the pay month as its detail part.
            Return GetReportMainTitle(ReportEnum.JournalVoucherByAccount, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property

    Public Overrides Sub RegisterVariables()
        ' The StatisticalVouchTypes flag exposes whether that option was chosen. IsSummarized is
        ' true only when the selected view is ReportType.Summarized.
        ReportVariables.Add("StatisticalVouchTypes", IsOptionSelected(FilterCriteiraObj, OptionsEnum.StatisticalVouchTypes))
        ReportVariables.Add("MultiCurrency", UseMultiCurrency)
        ReportVariables.Add("IsSummarized", GetReportView(FilterCriteiraObj) = ReportType.Summarized)

    End Sub
End Class
End Namespace
