' Builds a payroll deductions report for a cluster and property, laid out as a cross-tab by
' employee and up to three levels of administrative units. MonthlyPayrollAllowanceDS keeps nine
' named deduction codes as separate columns, merges every other deduction into one "Others"
' column, appends employer social security share rows, and then lets an employee helper fill in
' names and unit levels. When YTD is set, pay months are collapsed into one total per employee,
' unit, detail and currency. The Register* overrides define the filter screen, and
' GetProcessMethod supplies the cross-tab that renders the Amount values.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
Public Class CPAMonthlyDeductionsBySection
    Inherits BayanReportBase

#Region "OverRides"

    Public Overrides ReadOnly Property GetStyle As ReportStyle
        Get
            Return ReportStyle.CPA
        End Get
    End Property

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    ''' <summary>
    ''' Refuses to build data for incomplete filters and wraps the single data set in a list, so the
    ''' report has one data source.
    ''' </summary>
    Public Overrides Function getDatasource() As List(Of IEnumerable)
        If Not ValidFilters Then
            Throw New Entities.Extensions.ReportException
        End If

        Dim l As New List(Of IEnumerable)
        l.Add(MonthlyPayrollAllowanceDS())
        Return l
    End Function
    Private Function MonthlyPayrollAllowanceDS() As List(Of PayrollReportView)

        Dim EmployerShare As String = " Employer Share"
        Dim columnsOrder As Integer = 6
        Dim Currency = New Persistence.DBContext.CurrencyPrst(DataContext)
        CreatePayMonthList(PeriodEnum.ByPayMonth)

        Dim EmpStatus = Helper.GetEmployeeStatus(FilterCriteiraObj)
        Dim ShowZeroColumns = Helper.GetShowHideZeroColumns(FilterCriteiraObj)
        Dim HideZeroRecords = Helper.getHideZeroRecords(FilterCriteiraObj)

        ' Turning on zero columns also forces zero records to be hidden, whatever the separate
        ' hide-zero-records option says.
        If ShowZeroColumns Then HideZeroRecords = True

        ' Only codes that GetDeductions returns for this cluster and property count. A code in the
        ' list that is not defined there is not matched, so its rows go into "Others".
        Dim Deductions = (From D In ST.GetDeductions(ClusterCode, PropertyCode)
                    Where D.DeductionCode = "ADV" Or D.DeductionCode = "BSD" Or D.DeductionCode = "CLG" Or D.DeductionCode = "HLD" Or D.DeductionCode = "TAX" Or D.DeductionCode = "MIE" Or D.DeductionCode = "DE3" Or D.DeductionCode = "SFD" Or D.DeductionCode = "SSD"
                    Select D.ClusterCode, D.PropertyCode, AllowanceCode = D.DeductionCode).ToList


        Dim allList = PayrollDedutionsDS(ShowZeroColumns, HideZeroRecords, EmpStatus).ToList

        ' Rows whose detail code matches a listed deduction for the same cluster and property pass
        ' through unchanged and keep their own column.
        Dim ExcludedList = (From MPD In allList
                             Join A In Deductions
                                  On MPD.ClusterCode Equals A.ClusterCode And MPD.PropertyCode Equals A.PropertyCode And MPD.DetailCode Equals A.AllowanceCode
                                 Select MPD).ToList

        ' All rows that are not matched are summed into a single "ZZOthers" detail for each
        ' employee, pay month, record type, currency, calculated flag and unit. For example, two
        ' other deductions of 50 and 30 in the same month and group become one "Others" row of 80.
        Dim MPayrollAllowance = (From MPD In allList
                            Where Not Deductions.Any(Function(D) MPD.ClusterCode = D.ClusterCode And MPD.PropertyCode = D.PropertyCode And MPD.DetailCode = D.AllowanceCode)
                            Group By MPD.ClusterCode,
                            MPD.PropertyCode,
                            MPD.PayMonth,
                            MPD.EmployeeNumber,
                            MPD.RecordTypeCode,
                            MPD.RecordTypeName,
                            MPD.CurrencyCode,
                            MPD.Calculated,
                            MPD.UnitID Into paymonthGroup = Group
                            Select New PayrollReportView() With {
                                .ClusterCode = ClusterCode,
                                .PropertyCode = PropertyCode,
                                .EmployeeNumber = EmployeeNumber,
                                .RecordTypeCode = RecordTypeCode,
                                .RecordTypeName = RecordTypeName,
                                .DetailCode = "ZZOthers",
                                .DetailName = "Others",
                                .Amount = paymonthGroup.Sum(Function(x) x.Amount),
                                .PayMonth = PayMonth,
                                .CurrencyCode = CurrencyCode,
                                .Calculated = Calculated,
                                .UnitID = UnitID
                                   }).ToList

        Dim l As New List(Of PayrollReportView)
        l.AddRange(ExcludedList)
        l.AddRange(MPayrollAllowance)
        ' Employer share rows are added after the split, so they are never merged into "Others".
        l.AddRange(GetSSEmployerShareDedutionsDS(ShowZeroColumns, HideZeroRecords).ToList)
        ' Both flags are set before Execute so that one pass fills in employee names and the three
        ' unit levels. The YTD grouping below keys on those fields.
        Dim EmpHelper As EmployeeHelperClass(Of PayrollReportView) = GetEmployeeHelperClass(l)
        EmpHelper.ApplyThreeLevelView = True
        EmpHelper.ApplyEmployeeName = True
        EmpHelper.Execute()

        Dim MPayrollAllowance2 As List(Of PayrollReportView)
        ' The YTD grouping leaves out PayMonth, record type and the calculated flag, so amounts
        ' for all pay months add up. For example, TAX of 100 in one month and 120 in the next
        ' gives a single TAX row of 220, with PayMonth left unset.
        If (YTD) Then
            MPayrollAllowance2 = (From A In l
                 Group By A.ClusterCode,
                        A.PropertyCode,
                        A.EmployeeNumber,
                        A.EmployeeName,
                        A.UnitCode,
                        A.UnitName,
                        A.RecordOrder,
                        A.Level1UnitCode,
                        A.Level1UnitName,
                        A.Level1RecordOrder,
                        A.Level2UnitCode,
                        A.Level2UnitName,
                        A.Level2RecordOrder,
                        A.Level3UnitCode,
                        A.Level3UnitName,
                        A.Level3RecordOrder,
                        A.DetailCode,
                        A.DetailName,
                        A.CurrencyCode,
                        A.CurrencyName
                        Into CurrencyGroup = Group
                         Select New PayrollReportView() With
                                {
                                        .ClusterCode = ClusterCode,
                                        .PropertyCode = PropertyCode,
                                        .EmployeeNumber = EmployeeNumber,
                                        .EmployeeName = EmployeeName,
                                        .UnitCode = UnitCode,
                                        .UnitName = UnitName,
                                        .RecordOrder = RecordOrder,
                                        .Level1UnitCode = Level1UnitCode,
                                        .Level1UnitName = Level1UnitName,
                                        .Level1RecordOrder = Level1RecordOrder,
                                        .Level2UnitCode = Level2UnitCode,
                                        .Level2UnitName = Level2UnitName,
                                        .Level2RecordOrder = Level2RecordOrder,
                                        .Level3UnitCode = Level3UnitCode,
                                        .Level3UnitName = Level3UnitName,
                                        .Level3RecordOrder = Level3RecordOrder,
                                        .CurrencyCode = CurrencyCode,
                                        .CurrencyName = CurrencyName,
                                        .Amount = CurrencyGroup.Sum(Function(x) x.Amount),
                                        .DetailCode = DetailCode,
                                        .DetailName = DetailName
                                 }
                            ).ToList

            Return MPayrollAllowance2
        End If

        ' Without YTD, the rows keep their per-month detail for the cross-tab.
        Return l
    End Function

    ''' <summary>
    ''' Valid only when cluster, property and session are all non-empty and CheckPayMonth accepts
    ''' the selected pay month. getDatasource throws if any of these fails.
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            Return Not (String.IsNullOrEmpty(ClusterCode) OrElse
                   String.IsNullOrEmpty(PropertyCode)) AndAlso
                   Not String.IsNullOrEmpty(SessionID) AndAlso
                   CheckPayMonth(PayMonth)
        End Get
    End Property

    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored layout bytes for this report.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()

        Return Functions.GetReprot(ReportEnum.CPA_MONTHLY_DEDUCTIONS_BY_SECTION)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Describes one value column, "Amount", formatted as currency using the master currency's
    ''' number of decimals.
    ''' </summary>
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod

        Dim valueList As New List(Of String())
        Const valueString = "Amount"
        Dim numberFormat As String = Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, MasterCurrency.CurrencyDecimals.ToString)
        Const valueFormatindex = 3
        Const valueSourceIndex = 1
        Const valueSource = 1
        ' New String(3) creates a four-element array, indexes 0 to 3. So the field name, source,
        ' source index and number format fill it, and the format lands at valueFormatindex.
        valueList.Add(New String(valueFormatindex) {valueString, valueSource.ToString, valueSourceIndex.ToString, numberFormat})
        Return New CurrencyAndThreeLevelAndEmployeeCrossTab(valueList, False)
    End Function

    Public Overrides Sub RegisterDateOptions()
        ' Pay month is the only date selection. It is enabled and accepts dates outside the
        ' period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' The flags are combined with Or so that all three unit levels and the employee can be
        ' grouping choices.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Users can narrow the data by employee types and administrative units.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
    End Sub
    Public Overrides Sub RegisterOptions()
        ' These options feed the values that MonthlyPayrollAllowanceDS reads through YTD and the
        ' Helper getters.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.YTD)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideZeroRecords)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideZeroColumns)
    End Sub
    Public Overrides Sub RegisterOtherOptions()
        Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
        ' Adds the employee status filter that Helper.GetEmployeeStatus reads when the data is
        ' built.
        AddEmployeeStatusOption()
    End Sub
    Public Overrides Sub RegisterPrintOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, PrintOptions.PrintInColors)
    End Sub
    Public Overrides Sub RegisterSortGroupOptions()
        ' Uses the shared default sort and group settings instead of settings specific to this
        ' report.
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' Employees can be sorted by number or by name.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' The main title includes the selected pay month.
            Return GetReportMainTitle(ReportEnum.MONTHLY_DEDUCTIONS_BY_SECTION, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            ' The first subtitle lists the chosen employee types.
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            ' The second subtitle shows the document and employee status filters.
            Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
        End Get
    End Property

#End Region

End Class
End Namespace
