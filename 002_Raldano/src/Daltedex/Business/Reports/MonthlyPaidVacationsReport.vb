' Builds the data for a monthly paid-vacations payroll report for one cluster, property and pay
' month. Each payroll employee becomes a run of PayrollReportView detail rows: working days, basic
' and actual salary, one row per used vacation type, allowances and gross salary.
' ThreeLevelAndEmployeeCrossTab then lays these rows out by three admin-unit levels and employee.
' getDatasource checks ValidFilters and records whether a vacation-type selection applies, then
' calls GetMonthlyPaidVacationsDS, which joins the payroll list with per-employee vacation and
' allowance lookups and with exchange rates into the master currency. The Register overrides
' declare the filters and options the report offers, including the decimals option that
' NumberOfDecimals reads back for the amount format.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Persistence

Namespace Daltedex.Business.Reports
Partial Public Class MonthlyPaidVacationsReport
    Inherits DaltedexReportBase
    ''' <summary>
    ''' Set by getDatasource from the default indexer for the VacationTypes multi-selection. When
    ''' False, every vacation type of the property is reported; when True, only codes in
    ''' VacationTypesArray are. It must be set before GetMonthlyPaidVacationsDS runs, because the
    ''' vacation type query reads it.
    ''' </summary>
    Private ConsiderVacationTypesArray As Boolean


    ''' <summary>
    ''' Values match the RecordTypeCode constants in GetMonthlyPaidVacationsDS, and code 2 is not
    ''' assigned. Transportation (5) is the code given to both the transportation and the schedule
    ''' allowance rows.
    ''' </summary>
    Public Enum MonthlyPayrollPaidVacationReportRecordType
        WorkingDays = 0
        BasicSalary = 1
        ActualSalary = 3
        Vacation = 4
        Transportation = 5
        OtherAllownaces = 6
        GrossSalary = 7
    End Enum

    ''' <summary>
    ''' Returns a one-element list holding all detail rows. Invalid filters raise ReportException
    ''' before any data is read.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not Me.ValidFilters Then
            Throw New Daltedex.Entities.Extensions.ReportException
        End If

        ' Read here, before the rows are built, so the vacation type filter in
        ' GetMonthlyPaidVacationsDS sees the current selection state.
        ConsiderVacationTypesArray = Me(MultiSelectionArrays.VacationTypes)

        Dim data As New List(Of System.Collections.IEnumerable)

        data.Add(GetMonthlyPaidVacationsDS())

        Return data
    End Function

    Private _NumberOfDecimals As Integer?
    Public ReadOnly Property NumberOfDecimals As Integer
        Get
            If Not _NumberOfDecimals.HasValue Then
                ' Computed on first read from the NumberOfDecimals option registered in
                ' RegisterOtherOptions, found by its lexicon label, then cached in
                ' _NumberOfDecimals for later reads.
                _NumberOfDecimals = Helper.GetNumberOfDecimals(FilterCriteiraObj, Lexicon.GetLexiconText("NumberOfDecimals"))
            End If
            Return _NumberOfDecimals
        End Get
    End Property

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' A report needs a cluster, a property, a session ID and a pay month accepted by
            ' CheckPayMonth. Any empty value or a rejected month makes the filters invalid.
            If (String.IsNullOrEmpty(Me.ClusterCode) OrElse String.IsNullOrEmpty(Me.PropertyCode)) OrElse (String.IsNullOrEmpty(Me.SessionID) OrElse Not CheckPayMonth(Me.PayMonth)) Then
                Return False
            End If

            Return True
        End Get
    End Property

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Private Function GetMonthlyPaidVacationsDS() As List(Of PayrollReportView)
        Dim PropertySignificantAllowancePrst As New DBContext.PropertySignificantAllowancePrst(DataContext)

        ' Finds which allowance codes the property marks as transportation (key TRN) and schedule
        ' (key SCH). SingleOrDefault yields Nothing when no row is set and throws if more than one
        ' row matches.
        Dim TransportationAllowance = PropertySignificantAllowancePrst.GetAll().Where(Function(SA) SA.ClusterCode = Me.ClusterCode And SA.PropertyCode = Me.PropertyCode And SA.AllowanceKey = "TRN").Select(Function(SA) SA.AllowanceCode).SingleOrDefault()
        Dim ScheduleAllowance = PropertySignificantAllowancePrst.GetAll().Where(Function(SA) SA.ClusterCode = Me.ClusterCode And SA.PropertyCode = Me.PropertyCode And SA.AllowanceKey = "SCH").Select(Function(SA) SA.AllowanceCode).SingleOrDefault()

        ' Every allowance that is neither transportation nor schedule nor in-kind is reported
        ' under this one code and name, instead of under its own.
        Const OtherAllowanceCode As String = "ALL"
        Const OtherAllowanceName As String = "Other"

        Dim WorkingDaysTexts As String = Me.Lexicon.GetLexiconText("WorkingDays")
        Dim BasicSalaryText As String = Me.Lexicon.GetLexiconText("BasicSalary")
        Dim ActualSalaryText As String = Me.Lexicon.GetLexiconText("ActualSalary")
        Dim VacationText As String = Me.Lexicon.GetLexiconText("Vacation")
        Dim TransportationText As String = Me.Lexicon.GetLexiconText("Transportation")
        Dim OtherText As String = Me.Lexicon.GetLexiconText("Other")
        Dim GrossSalarytext As String = Me.Lexicon.GetLexiconText("GrossSalary")

        Const WorkingDaysRecordTypeCode As Integer = 0
        Const BasicSalaryRecordTypeCode As Integer = 1
        Const ActualSalaryRecordTypeCode As Integer = 3
        Const VacationRecordTypeCode As Integer = 4
        Const AllowancesRecordTypeCode As Integer = 5
        Const OtherAllowancesRecordTypeCode As Integer = 6
        Const GrossSalaryRecordTypeCode As Integer = 7


        ' Rates that convert each payroll currency into the master currency for the pay month.
        ' Each money amount below is multiplied by the rate matching the employee's cluster,
        ' property and currency.
        Dim ExchangeRates = Helper.GetConvertedExchangeRates(PR, DataContext, Me.ClusterCode, Me.PropertyCode, Me.MasterCurrency.CurrencyCode, Me.PayMonth)

        CreatePayMonthList(PeriodEnum.ByPayMonth)

        Dim ReturnValue As New List(Of PayrollReportView)

        ' With no vacation-type selection, the condition is true for every type; otherwise only
        ' the selected codes pass.
        Dim VacationTypes As List(Of Daltedex.Entities.VacationType) = (From V In ST.GetVacationTypes(Me.ClusterCode, Me.PropertyCode)
                                                                     Where (Not Me.ConsiderVacationTypesArray OrElse (Me.ConsiderVacationTypesArray AndAlso Me.VacationTypesArray().Contains(V.VacationTypeCode)))
                                                                     Select V).ToList


        Dim Allowances As List(Of Daltedex.Entities.Allowance) = ST.GetAllowances(Me.ClusterCode, Me.PropertyCode).ToList

        Dim MonthlyPayRollList = Me.MonthlyPayRollInThreeLevelAdminUnits
        ' Both lookups are keyed by employee number, an underscore, and the vacation type or
        ' allowance code. For example, employee 1001 with allowance A5 gives the key 1001_A5.
        Dim MonthlyPayrollPaidVacationsDictionary = GetMonthlyPayrollVacationDS()
        Dim MonthlyPayrollAllowancesDictionary = GetMonthlyPayrollAllowances()

        For Each MonthlyPayRollItem In MonthlyPayRollList
            ' For example, a BasicSalary of 2000 with a rate of 0.5 gives a basic salary row of
            ' 1000 in the master currency.
            Dim BaseExchangeRate = ExchangeRates.Where(Function(E) E.ClusterCode = MonthlyPayRollItem.ClusterCode And E.PropertyCode = MonthlyPayRollItem.PropertyCode And E.CurrencyCode = MonthlyPayRollItem.CurrencyCode).SingleOrDefault.MExchangeRate

            ' Holds only the employee and three-level admin-unit identity. Every detail row is
            ' cloned from it, so all rows of one employee carry the same employee and unit keys.
            Dim PayrollReportBaseRow As New PayrollReportView
            With PayrollReportBaseRow
                .ClusterCode = MonthlyPayRollItem.ClusterCode
                .PropertyCode = MonthlyPayRollItem.PropertyCode
                .EmployeeNumber = MonthlyPayRollItem.EmployeeNumber
                .EmployeeName = MonthlyPayRollItem.EmployeeName

                .UnitCode = MonthlyPayRollItem.UnitCode
                .UnitName = MonthlyPayRollItem.UnitName
                .RecordOrder = MonthlyPayRollItem.RecordOrder

                .Level1UnitCode = MonthlyPayRollItem.Level1UnitCode
                .Level1UnitName = MonthlyPayRollItem.Level1UnitName
                .Level1RecordOrder = MonthlyPayRollItem.Level1RecordOrder

                .Level2UnitCode = MonthlyPayRollItem.Level2UnitCode
                .Level2UnitName = MonthlyPayRollItem.Level2UnitName
                .Level2RecordOrder = MonthlyPayRollItem.Level2RecordOrder

                .Level3UnitCode = MonthlyPayRollItem.Level3UnitCode
                .Level3UnitName = MonthlyPayRollItem.Level3UnitName
                .Level3RecordOrder = MonthlyPayRollItem.Level3RecordOrder

            End With

            Dim WorkingDaysRow = PayrollReportBaseRow.Clone
            With WorkingDaysRow
                .RecordTypeCode = WorkingDaysRecordTypeCode
                .DetailCode = WorkingDaysRecordTypeCode
                .DetailName = WorkingDaysTexts
                ' Working days is a count, so unlike the money rows it is not multiplied by the
                ' exchange rate.
                .Amount = MonthlyPayRollItem.WorkingDays
            End With

            Dim BasicSalaryRow = PayrollReportBaseRow.Clone
            With BasicSalaryRow
                .RecordTypeCode = BasicSalaryRecordTypeCode
                .DetailCode = BasicSalaryRecordTypeCode
                .DetailName = BasicSalaryText
                .Amount = MonthlyPayRollItem.BasicSalary * BaseExchangeRate
            End With

            Dim ActualSalaryRow = PayrollReportBaseRow.Clone
            With ActualSalaryRow
                .RecordTypeCode = ActualSalaryRecordTypeCode
                .DetailCode = ActualSalaryRecordTypeCode
                .DetailName = ActualSalaryText
                .Amount = MonthlyPayRollItem.ActualBasicSalary * BaseExchangeRate
            End With

            ' Built here but added only after the vacation and allowance rows. Per employee, the
            ' rows therefore run: working days, basic, actual, vacations, allowances, then gross.
            Dim GrossSalaryRow = PayrollReportBaseRow.Clone
            With GrossSalaryRow
                .RecordTypeCode = GrossSalaryRecordTypeCode
                .DetailCode = GrossSalaryRecordTypeCode
                .DetailName = GrossSalarytext
                .Amount = MonthlyPayRollItem.GrossSalary * BaseExchangeRate
            End With

            ReturnValue.Add(WorkingDaysRow)
            ReturnValue.Add(BasicSalaryRow)
            ReturnValue.Add(ActualSalaryRow)

            For Each VacationType In VacationTypes
                ' Vacation types not flagged Used produce no row for any employee.
                If VacationType.Used Then
                    Dim VacationRow = PayrollReportBaseRow.Clone()
                    With VacationRow
                        .RecordTypeCode = VacationRecordTypeCode
                        .DetailCode = VacationType.VacationTypeCode
                        .DetailName = IIf(Me.DisplayAlternateNames, VacationType.VacationTypeNameAlternate, VacationType.VacationTypeName)
                        Dim VacationDS As MonthlyPayrollVacationView = Nothing
                        If MonthlyPayrollPaidVacationsDictionary.TryGetValue(MonthlyPayRollItem.EmployeeNumber & "_" & VacationType.VacationTypeCode, VacationDS) Then
                            ' Paid vacation is the daily basic salary times the days taken. For
                            ' example, Taken 3, BasicSalary 3000, rate 1 and MonthPayrollDays 30
                            ' give 3 × 3000 × 1 / 30 = 300. With no entry for this employee and
                            ' type, the row is still added, with Amount left at its default.
                            .Amount = VacationDS.Taken * MonthlyPayRollItem.BasicSalary * BaseExchangeRate / MonthlyPayRollItem.MonthPayrollDays
                        End If
                    End With

                    ReturnValue.Add(VacationRow)
                End If
            Next

            For Each Allowance In Allowances
                Dim AllowanceRow = PayrollReportBaseRow.Clone()
                With AllowanceRow
                    Dim MonthlyPayrollAllowanceView As MonthlyPayrollAllowanceView = Nothing
                    ' An allowance with no payroll entry for this employee keeps the default
                    ' Amount, but is still added below.
                    If MonthlyPayrollAllowancesDictionary.TryGetValue(MonthlyPayRollItem.EmployeeNumber & "_" & Allowance.AllowanceCode, MonthlyPayrollAllowanceView) Then
                        .Amount = MonthlyPayrollAllowanceView.TotalAmount * BaseExchangeRate
                    End If

                    ' The transportation and schedule allowances each keep their own code and
                    ' name, under record type 5.
                    If Allowance.AllowanceCode = TransportationAllowance Or Allowance.AllowanceCode = ScheduleAllowance Then
                        .RecordTypeCode = AllowancesRecordTypeCode
                        .DetailCode = Allowance.AllowanceCode
                        .DetailName = IIf(Me.DisplayAlternateNames, Allowance.AllowanceNameAlternate, Allowance.AllowanceName)
                        ReturnValue.Add(AllowanceRow)
                    Else
                        ' In-kind allowances outside the two significant ones are left out of the
                        ' report entirely.
                        If Not (Allowance.Inkind) Then
                            .RecordTypeCode = OtherAllowancesRecordTypeCode
                            .DetailCode = OtherAllowanceCode
                            .DetailName = OtherAllowanceName
                            ReturnValue.Add(AllowanceRow)
                        End If
                    End If
                End With
            Next

            ' Gross salary closes each employee's run of rows.
            ReturnValue.Add(GrossSalaryRow)
        Next
        Return ReturnValue
    End Function


    ''' <summary>
    ''' Vacation days taken per employee and type; GetMonthlyPaidVacationsDS finds entries by Key.
    ''' </summary>
    Class MonthlyPayrollVacationView
        Public Property Key As String
        Public Property VacationTypeCode As String
        Public Property Taken As Decimal
    End Class

    ''' <summary>
    ''' Total paid per employee and allowance in the pay month, looked up by Key in
    ''' GetMonthlyPaidVacationsDS.
    ''' </summary>
    Class MonthlyPayrollAllowanceView
        Public Property Key As String
        Public Property AllowanceCode As String
        Public Property TotalAmount As Decimal
    End Class

    Function GetMonthlyPayrollAllowances() As Dictionary(Of String, MonthlyPayrollAllowanceView)
        Dim MonthlyPayrollAllowancePrst As New DBContext.MonthlyPayrollAllowancePrst(DataContext)
        ' Limited to the report's cluster, property and pay month, so every key below refers to
        ' that one month.
        Dim MonthlyPayroll As IQueryable(Of Daltedex.Entities.MonthlyPayrollAllowance) = MonthlyPayrollAllowancePrst.GetAll.Where(Function(PA) PA.ClusterCode = Me.ClusterCode And PA.PropertyCode = Me.PropertyCode And PA.PayMonth = Me.PayMonth)
        ' A missing TotalAmount becomes 0. ToDictionary throws ArgumentException if two rows share
        ' an employee number and allowance code, since both produce the same Key.
        Return (From PA In MonthlyPayroll
                Select New MonthlyPayrollAllowanceView With {.Key = PA.EmployeeNumber & "_" & PA.AllowanceCode,
                                                             .AllowanceCode = PA.AllowanceCode,
                                                             .TotalAmount = If(PA.TotalAmount.HasValue, PA.TotalAmount, 0)}).ToDictionary(Function(x) x.Key)
    End Function

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        ' Returns the stored report layout bytes for ReportEnum.MonthlyPaidVacations.
        Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.MonthlyPaidVacations)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property


    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Dim List As New List(Of String())
        Const DetailValue As Integer = 1
        Dim DecimalNumFormat As String = Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, Me.NumberOfDecimals.ToString)
        ' Amount is the single field passed to the cross-tab, formatted as currency with
        ' NumberOfDecimals places. For example, it shows 2 decimals when the option keeps a master
        ' CurrencyDecimals of 2.
        List.Add({"Amount", 1.ToString, (DetailValue).ToString, DecimalNumFormat})
        Return New ThreeLevelAndEmployeeCrossTab(List, True)
    End Function

    Public Overrides Sub RegisterDateOptions()
        ' Pay month is the only date selection, and it is accepted even outside the current
        ' period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' Grouping is offered by the same three admin-unit levels and employee that each row
        ' carries from the base row.
        Me.RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Including VacationTypes here is what lets getDatasource find an active vacation-type
        ' selection through ConsiderVacationTypesArray.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations Or MultiSelectionArrays.VacationTypes)
    End Sub

    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        AddEmployeeStatusOption()
        Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
        ' Registers the decimals option with the master currency's decimals as default and an
        ' integer spinner. Its lexicon label is the one NumberOfDecimals uses to read the value
        ' back.
        FilterCriteiraObj.OtherOptionsSelectionList.Add(New FilterSelection(Of OtherOptionsEnum)(OtherOptionsEnum.NumberOfDecimals, MasterCurrency.CurrencyDecimals, New ReportAttributes With {.Enable = True, .SpinNumberType = SpinNumberType.Integer}, Lexicon.GetLexiconText("NumberOfDecimals")))
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' Employees can be sorted by number or by name.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The main title names the report and the selected pay month.
            Return GetReportMainTitle(ReportEnum.MonthlyPaidVacations, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2 As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property

End Class
End Namespace
