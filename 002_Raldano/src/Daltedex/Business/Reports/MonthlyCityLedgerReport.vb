' Builds the monthly city ledger payroll report for one cluster, property and pay month.
' getDatasource first checks ValidFilters, then GetMonthlyCityLedgerDS joins the payroll rows that
' carry three admin-unit levels with the stored city ledger records and the currency view,
' producing one flat list. The Register methods fill FilterCriteiraObj with the options the user
' can pick. RegisterVariables reads those picks back into ReportVariables. GetProcessMethod and
' the title properties tell the base class how to lay out and label the HTML template.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Reports.ReportEnum

Namespace Daltedex.Business.Reports
Public Class MonthlyCityLedgerReport
    Inherits DaltedexReportBase

    Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
        Get
            ' Tells the base report to use payroll filtering.
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Private Function GetMonthlyCityLedgerDS() As List(Of MonthlyCityLedgerView)
        ' The city ledger rows are narrowed to the current cluster, property and pay month and
        ' then materialised, so the join below runs in memory over that list.
        Dim MonthlyPayrollCL = New MonthlyPayrollCityLedgerPrst(DataContext).GetAll().Where(Function(CT) CT.ClusterCode = ClusterCode And CT.PropertyCode = PropertyCode And CT.PayMonth = PayMonth).ToList()
        ' This is called before the join reads MonthlyPayRollInThreeLevelAdminUnits, with the
        ' by-pay-month period.
        CreatePayMonthList(PeriodEnum.ByPayMonth)

        ' Both joins are inner joins. A payroll row with no city ledger record on all four keys
        ' (cluster, property, employee, month) is dropped, and two ledger rows for one
        ' employee-month yield two output rows. Rows whose currency code is missing from the
        ' currency view are also dropped. A null CityLedgerAmount becomes 0, so totals never see
        ' Nothing. The Where repeats the cluster, property and month filter on the payroll side.
        Dim result = MonthlyPayRollInThreeLevelAdminUnits.Join(MonthlyPayrollCL, Function(MP) New With {Key .Key0 = MP.ClusterCode, Key .Key1 = MP.PropertyCode, Key .Key2 = MP.EmployeeNumber, Key .Key3 = MP.PayMonth}, Function(CL) New With {Key .Key0 = CL.ClusterCode, Key .Key1 = CL.PropertyCode, Key .Key2 = CL.EmployeeNumber, Key .Key3 = CL.PayMonth}, Function(MP, CL) New With {MP, CL}).Join(Helper.GetCurrencyView(DataContext, DisplayAlternateNames), Function(c) c.MP.CurrencyCode, Function(C) C.CurrencyCode, Function(c, Currency) New With {c.MP, c.CL, .C = Currency}).Where(Function(c) c.MP.PayMonth = PayMonth And c.MP.ClusterCode = ClusterCode And c.MP.PropertyCode = PropertyCode).Select(Function(c) New MonthlyCityLedgerView With {.ClusterCode = c.MP.ClusterCode, .PropertyCode = c.MP.PropertyCode, .EmployeeNumber = c.MP.EmployeeNumber, .EmployeeName = c.MP.EmployeeName, .UnitCode = c.MP.UnitCode, .UnitName = c.MP.UnitName, .RecordOrder = c.MP.RecordOrder, .Level1UnitCode = c.MP.Level1UnitCode, .Level1UnitName = c.MP.Level1UnitName, .Level1RecordOrder = c.MP.Level1RecordOrder, .Level2UnitCode = c.MP.Level2UnitCode, .Level2UnitName = c.MP.Level2UnitName, .Level2RecordOrder = c.MP.Level2RecordOrder, .Level3UnitCode = c.MP.Level3UnitCode, .Level3UnitName = c.MP.Level3UnitName, .Level3RecordOrder = c.MP.Level3RecordOrder, .CurrencyCode = c.C.CurrencyCode, .CurrencyName = c.C.CurrencyName, .CurrencyFormat = c.C.CurrencyFormat, .DocumentNumber = c.CL.DocumentNumber, .Notes = c.CL.Notes, .CityLedgerAmount = CType(If(c.CL.CityLedgerAmount, 0), Decimal), .BasicSalary = c.MP.BasicSalary}).ToList()
        Return result
    End Function

    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' Checking first means an incomplete filter raises ReportException instead of running a
        ' query with empty keys.
        If Not ValidFilters Then
            Throw New ReportException
        End If

        ' The list always holds exactly one data source, the city ledger rows, even when that list
        ' is empty.
        Dim resualt = New List(Of System.Collections.IEnumerable)
        Dim MonthlyCityLedger = GetMonthlyCityLedgerDS()
        resualt.Add(MonthlyCityLedger)

        Return resualt

    End Function

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' All three codes must be non-empty, and the pay month must then also pass
            ' CheckPayMonth; failing either check makes the report invalid.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) Then
                Return False
            ElseIf Not CheckPayMonth(PayMonth) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Function LoadReport() As System.Byte()
        ' Loads the report's HTML template bytes, the same template named in ReportMainTitle.
        Return Raldano.Daltedex.Reports.Functions.GetReprot(MonthlyCityLedgerReportHTML)
    End Function

    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' Each control type maps to panel names the processing method must skip. No entry is added
        ' for summarized data, so those panels stay in processing.
        Dim ExcludedControlsFromProcess As New Dictionary(Of ReportControlType, List(Of String))
        ExcludedControlsFromProcess(ReportControlType.DetailedHeader) = New List(Of String)
        ExcludedControlsFromProcess(ReportControlType.SummarizedHeader) = New List(Of String)
        ExcludedControlsFromProcess(ReportControlType.DetailedData) = New List(Of String)
        ExcludedControlsFromProcess(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
        ExcludedControlsFromProcess(ReportControlType.DetailedData).Add("DetailDataBandPanel")
        ExcludedControlsFromProcess(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")

        ' The processing method receives the exclusions, and its name describes grouping by the
        ' three levels, currency and document, with sorting by employee.
        Dim result = New ThreeLevelAndCurrencyAndDocumentGroupingAndEmployeeSortingReportProcessingMethod(ExcludedControlsFromProcess)
        Return result
    End Function
    Public Overrides Sub RegisterDateOptions()
        ' Only the current period is offered, and dates outside it are accepted.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.CurrentPeriod, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' The grouping choices are combined with Or into one value: the three admin-unit levels,
        ' employee and document.
        Me.RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee Or GroupByOptions.Document)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
    End Sub

    Public Overrides Sub RegisterOptions()
        Helper.RegisterDefualtOptions(FilterCriteiraObj)

        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
        AddEmployeeStatusOption()
        FilterCriteiraObj.OtherOptionsSelectionList.Add(New DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String))(OtherOptionsEnum.ReportView, 1))
        ' Signature check boxes go into the other check box list, and LoadSignatures returns True.
        Helper.AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' Employee number and employee name are the only sort choices offered, and
        ' RegisterVariables turns the number choice into SortByCode.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides Sub RegisterVariables()
        ' SortByCode is true only when the chosen sort resolves to EmployeeNumber.
        ReportVariables.Add("SortByCode", Helper.GetSortByOption(FilterCriteiraObj).GetValueOrDefault() = ReportSortingOption.EmployeeNumber)

        ReportVariables.Add("IsSummarized", Helper.GetReportView(FilterCriteiraObj) = ReportType.Summarized)

        ' The grouping choice is passed as its integer value.
        ReportVariables.Add("GroupBy", CInt(Helper.GetGroupByOption(FilterCriteiraObj).GetValueOrDefault()))

        ' This is true only when the view is Summarized and the grouping equals Employee exactly.
        ' For example, summarized with Document grouping gives False.
        ReportVariables.Add("SummaryByEmployee", Helper.GetReportView(FilterCriteiraObj) = ReportType.Summarized And Helper.GetGroupByOption(FilterCriteiraObj).GetValueOrDefault() = GroupByOptions.Employee)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' The main title comes from the HTML template, with the pay month as its detail part.
            Return GetReportMainTitle(MonthlyCityLedgerReportHTML, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            ' The first subtitle lists the employee types chosen through the multi-selection
            ' registered above.
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
        End Get
    End Property

    Public Overrides ReadOnly Property LoadSignatures As Boolean
        Get
            Return True
        End Get
    End Property
End Class
End Namespace
