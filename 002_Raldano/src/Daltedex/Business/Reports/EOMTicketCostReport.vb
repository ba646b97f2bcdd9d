' Builds an end-of-month ticket cost report for one cluster, property and pay month on top of the
' shared report base. getDatasource runs only when ValidFilters holds, and returns one dataset:
' the ticket cost rows from GetEOMTicketCostDS. GetProcessMethod shapes those rows into a
' cross-tab by three admin-unit levels, employee and start date, summing TicketAmount with a
' number format built from the payroll's master currency decimals. The Register methods declare
' which date, grouping, selection and other options the filter criteria offer.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Entities
Imports System.Data.Entity


Namespace Daltedex.Business.Reports

Partial Public Class EOMTicketCostReport
    Inherits DaltedexReportBase

    ''' <summary>
    ''' Cache for MasterCurrencyFormat; stays Nothing until the property is first read, then is
    ''' reused for the life of the instance.
    ''' </summary>
    Private _MasterCurrencyFormat As String

#Region " Filters "

    Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public ReadOnly Property MasterCurrencyFormat() As String
        Get

            ' Built only once, so a later change to ClusterCode or PropertyCode does not refresh
            ' the format.
            If _MasterCurrencyFormat Is Nothing Then

                Dim CurrencyDecimals As Integer

                Dim Payroll As New PayrollSetupPrst(DataContext)
                Dim PayMonth As New PayrollMonthPrst(DataContext)
                Dim CurrencyPrst As New CurrencyPrst(DataContext)

                ' SingleOrDefault throws if more than one payroll setup matches the cluster and
                ' property, and yields Nothing if none does.
                Dim MasterCurrencyCode = (From P In Payroll.GetAll _
                                          Where P.ClusterCode = ClusterCode _
                                          AndAlso P.PropertyCode = PropertyCode _
                                          Select Code = P.MasterCurrencyCode).SingleOrDefault

                ' When no currency matches, SingleOrDefault returns 0, so the format gets no
                ' decimal places.
                CurrencyDecimals = (From C In CurrencyPrst.GetAll _
                                   Where C.CurrencyCode = MasterCurrencyCode _
                                   Select Decimals = C.CurrencyDecimals).SingleOrDefault

                ' For example, 2 decimals gives "#,##0.00", while 0 decimals gives "#,##0." with
                ' no fraction placeholders; a negative count would make the String constructor
                ' throw.
                _MasterCurrencyFormat = "#,##0." & New String("0"c, CurrencyDecimals)

            End If

            Return _MasterCurrencyFormat

        End Get
    End Property

#End Region

#Region " Datasource "

    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)

        ' Guards against building data for incomplete filters, so callers get a ReportException
        ' instead of an empty or wrong report.
        If Not ValidFilters Then
            Throw New Raldano.Daltedex.Entities.Extensions.ReportException
        End If
        Dim list As New List(Of System.Collections.IEnumerable)

        Dim EOMTicketCostViewlst As List(Of EOMTicketCostView) = GetEOMTicketCostDS()

        ' The list holds exactly one dataset, the ticket cost rows.
        list.Add(EOMTicketCostViewlst)

        Return list

    End Function

#End Region

#Region " Validating Filters "

    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            ' Cluster, property and session must all be non-empty before the pay month is checked
            ' at all.
            If String.IsNullOrEmpty(ClusterCode) Then
                Return False
            ElseIf String.IsNullOrEmpty(PropertyCode) Then
                Return False
            ElseIf String.IsNullOrEmpty(SessionID) Then
                Return False
            End If

            ' The pay month is the last requirement; failing CheckPayMonth makes the filters
            ' invalid even when every code is set.
            If CheckPayMonth(PayMonth) Then
                Return True
            End If

            Return False
        End Get
    End Property

#End Region

    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.EOMTicketCostReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod

        ' Date format passed to the cross-tab for the start date dimension.
        Dim StartDateFormat As String = GetStringFormatExpression(StringFormatEnum.DateFormat, Nothing)
        Dim SumFields As New List(Of String())
        ' Reading the property here triggers the one-time currency lookup if it has not run yet.
        Dim CurrencyFormat As String = MasterCurrencyFormat
        ' TicketAmount is the only summed field; its entry passes two "1" values and the currency
        ' format as strings to the cross-tab.
        SumFields.Add(New String() {"TicketAmount", 1.ToString, 1.ToString, CurrencyFormat})

        Return _
        New ThreeLevelAndEmployeeAndStartDateCrossTab(SumFields, True, StartDateFormat)

    End Function

#Region "Filter Options"

    Public Overrides Sub RegisterDateOptions()

        ' Offers just a date range, and accepts dates outside the current period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum) _
                                                (DateSelectionEnum.DateRange, Nothing, _
                                                 New ReportAttributes With _
                                                 {.AcceptDateOutsidePeriod = True,
                                                 .Enable = True}))

    End Sub

    Public Overrides Sub RegisterGroupingOptions()

        ' Grouping choices are combined as flags and match the three admin-unit levels and
        ' employee used by the cross-tab.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)

    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()

        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or _
                                             MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)

    End Sub

    Public Overrides Sub RegisterOptions()

        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        ' Lets the user ask for total ticket balances alongside the costs.
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowTotalTicketBalances)

    End Sub

    Public Overrides Sub RegisterOtherOptions()

        AddEmployeeStatusOption()
        AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
        ' The TicketOption choices appear as a radio button list.
        AddOtherOptionsToFilterCriteiraObj(Of TicketOption)(FilterCriteiraObj, OtherOptionsEnum.OtherRadioButtonList)

    End Sub

    Public Overrides Sub RegisterPrintOptions()

        RegisterDefaultPrintOptions(FilterCriteiraObj)

    End Sub

    Public Overrides Sub RegisterSortGroupOptions()

        RegisterDefaultSortGroupOptions(FilterCriteiraObj)

    End Sub

    ''' <summary>
    ''' Left empty, so no sorting options are added to FilterCriteiraObj.
    ''' </summary>
    Public Overrides Sub RegisterSortingOptions()

    End Sub

#End Region

#Region " Report Titles "

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The main title carries the pay month detail.
            Return GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.EOMTicketCostReport, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            ' The second subtitle shows the document status selection.
            Return GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property GetStyle() As Raldano.Daltedex.Reports.ReportStyle
        Get
            ' Rendered in portrait A4 with left-to-right layout.
            Return Raldano.Daltedex.Reports.ReportStyle.Portrait_A4_LTR
        End Get
    End Property

End Class

End Namespace
