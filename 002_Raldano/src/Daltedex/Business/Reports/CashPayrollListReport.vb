' Defines two payroll reports built on DaltedexReportBase. One is a cash payroll list and the
' other shows employer shares of deductions. Each class fills in the base class through overrides:
' the layout bytes to load, the filter options to register into FilterCriteiraObj, the titles, and
' the processing method that shapes the rows. Both classes return data only when ClusterCode,
' PropertyCode, SessionID and PayMonth pass ValidFilters. Otherwise getDatasource throws
' ReportException. The cash list routes rows into named layout panels, while the deduction report
' builds a cross-tab that sums an Amount column.
Imports System.Collections
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Business.Base.Resources
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Resources
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports

    Partial Public Class CashPayrollListReport
        Inherits DaltedexReportBase


        ''' <summary>
        ''' The filter check comes first, so no data is fetched for an incomplete selection. The
        ''' returned list always holds exactly one data source, the cash payroll rows.
        ''' </summary>
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            If Not ValidFilters Then Throw New Raldano.Daltedex.Entities.Extensions.ReportException()
            Dim DS As New List(Of System.Collections.IEnumerable)
            DS.Add(GetCashPayrollListDS)
            Return DS
        End Function
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                ' Payroll filter mode goes with the PayMonth check in ValidFilters.
                Return FilterModeEnum.Payroll
            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get

                ' Any one failure makes the whole check fail. For example, a blank SessionID
                ' returns False even with a valid month, and getDatasource then throws.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub
        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property


        Public Overrides Function LoadReport() As Byte()

            ' The layout arrives as raw bytes keyed by Payroll_CashPayrollList. ReportMainTitle
            ' uses the same enum value, so changing one without the other pairs this layout with
            ' another report's title.
            Dim report As Byte() = Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.Payroll_CashPayrollList)
            Return report

        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Each of the three categories gets its own list before the Add calls, because
            ' indexing a missing Dictionary key throws KeyNotFoundException. Each list ends up
            ' naming one layout panel.
            Dim GroupList As New Dictionary(Of ReportControlType, List(Of String))
            GroupList(ReportControlType.DetailedHeader) = New List(Of String)
            GroupList(ReportControlType.SummarizedHeader) = New List(Of String)
            GroupList(ReportControlType.DetailedData) = New List(Of String)
            GroupList(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
            GroupList(ReportControlType.DetailedData).Add("DetailDataBandPanel")
            GroupList(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")

            ' The panel map is the only argument the processing method receives here.
            Return New CurrencyAndThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(GroupList)
        End Function

        Public Overrides Sub RegisterDateOptions()
            ' Adds period-date selection, enabled and allowed to fall outside the period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PeriodDate, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The flags are combined with Or, so all four grouping levels are offered together:
            ' three admin unit levels plus employee.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Only employee types can be multi-selected for this report.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
        End Sub

        Public Overrides Sub RegisterOptions()
            ' Default options are registered first, then Hijri dates, the inactive salary transfer
            ' filter and zero-record hiding are appended after them.
            RegisterDefualtOptions(FilterCriteiraObj)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowInactiveSalaryTransferOnly)

            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideZeroRecords)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' Offers a report view chosen from ReportType, an employee status choice, and a
            ' checkbox list built from SignatureOptions. The checkbox list goes with
            ' LoadSignatures returning True.
            AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            AddEmployeeStatusOption()
            AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Sorting choices are added in this order: employee number, then employee name.
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The title combines the report enum with the pay month detail part.
                Return GetReportMainTitle(ReportEnum.Payroll_CashPayrollList, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' The first subtitle reflects the employee types selection.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                ' The second subtitle reflects document status and employee status.
                Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
            End Get
        End Property

        Public Overrides ReadOnly Property LoadSignatures As Boolean
            Get
                ' Signatures are loaded for this report only; the deduction report does not
                ' override this property.
                Return True
            End Get
        End Property


    End Class
    Partial Public Class DeductionEmployerShareReport
        Inherits DaltedexReportBase


        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                ' Uses the same payroll filter mode as the cash list, so PayMonth is checked here
                ' too.
                Return FilterModeEnum.Payroll
            End Get
        End Property

        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            ' Same guard as the cash list. The deduction share rows are typed as
            ' MonthlyDeductionSharesView and become the single data source.
            If Not ValidFilters Then Throw New Raldano.Daltedex.Entities.Extensions.ReportException()
            Dim DS As New List(Of System.Collections.IEnumerable), DedList As List(Of MonthlyDeductionSharesView)
            DedList = GetDeductionEmployerShareDS()
            DS.Add(DedList)

            Return DS
        End Function
        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get

                ' Identical rules to the cash list: cluster, property and session must be
                ' non-empty, and CheckPayMonth must accept PayMonth.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub
        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property


        Public Overrides Function LoadReport() As Byte()

            ' Loads the Payroll_DeductionEmployerShare layout bytes, the same enum value used by
            ' ReportMainTitle below.
            Dim report As Byte() = Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.Payroll_DeductionEmployerShare)
            Return report

        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' The date format is requested with no extra argument. The currency format receives
            ' the master currency's decimal count as text; for example, 2 decimals passes the
            ' string "2".
            Dim DateFormatExpression As String = GetStringFormatExpression(StringFormatEnum.DateFormat, Nothing)
            Dim AmountFormatStringFormatExpression As String = GetStringFormatExpression(StringFormatEnum.CurrenyFormat, MasterCurrency.CurrencyDecimals.ToString), SumExpList As List(Of String()) = New List(Of String())
            ' The cross-tab sums a single column. The row holds the column name "Amount", two "1"
            ' strings, and the currency format built above.
            SumExpList.Add(New String() {"Amount", 1.ToString, 1.ToString, AmountFormatStringFormatExpression})

            ' The sum list, the True flag and the date format are handed to the cross-tab.
            Return New CurrencyAndThreeLevelAndEmployeeAndStartDateCrossTab(SumExpList, True, DateFormatExpression)

        End Function

        Public Overrides Sub RegisterDateOptions()
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PeriodDate, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' Offers the same four grouping levels as the cash list.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Unlike the cash list, admin units and deductions can also be multi-selected
            ' alongside employee types.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Deductions)
        End Sub

        Public Overrides Sub RegisterOptions()
            ' Only Hijri dates is added here, with no RegisterDefualtOptions call beforehand.
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' Report view and employee status are offered, but no signature checkbox list,
            ' matching the absence of a LoadSignatures override.
            AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The title combines the deduction report enum with the pay month detail part.
                Return GetReportMainTitle(ReportEnum.Payroll_DeductionEmployerShare, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' The subtitle parts are the same as the cash list's, so both reports describe
                ' their selections alike.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
            End Get
        End Property

    End Class

End Namespace
