' Builds the rows of an end-of-month vacation cost report for the selected pay month.
' getDatasource checks the filters, then GetEOMVacationCostDS walks each employee row of
' MonthlyPayRollInThreeLevelAdminUnitsDependOnProfile. For each chosen accrued vacation type it
' emits Open, Added, Taken, Paid, Adjust, Close and Consumed rows in days, in master-currency
' amounts, or both. Lookups use dictionaries keyed by employee number and vacation type, built
' once before the employee loop. Optional reconciliation rows price balances from the previous
' payroll month, and optional total rows sum all vacation types per employee. The Register
' overrides declare the filters that the data method later reads, and GetProcessMethod hands the
' rows to a cross-tab keyed by their level codes.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.ViewModel

Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.Time
Imports Raldano.Bayan.Business.TR

Imports Raldano.Bayan.Resources
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core.Framework.Persistence.DbCxt


Namespace Bayan.Business.Reports
    Partial Public Class EOMVacationCostReport
        Inherits BayanReportBase


#Region "Members"

        ''' <summary>
        ''' Whether the VacationTypes multi-selection narrows the vacation types. It is read from
        ''' the base indexer in getDatasource, so it must be set there before GetEOMVacationCostDS
        ''' filters VacationTypeList with it.
        ''' </summary>
        Private ConsiderVacationTypesArray As Boolean
        Private _UserEmployeeTypes As Dictionary(Of String, Boolean)
        Private _PrevPayrollMonth As PayrollMonth
        Private _MonthlyPayrollVacationDS As List(Of MonthlyPayrollVacation)
        Private _PrevMonthlyPayrollVacationDS As List(Of MonthlyPayrollVacation)


#End Region

#Region "Functions"

        ''' <summary>
        ''' Refuses to build anything on invalid filters by throwing ReportException. It then
        ''' refreshes ConsiderVacationTypesArray and wraps the flat row list from
        ''' GetEOMVacationCostDS as the only entry of the returned list of enumerables.
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            If Not ValidFilters Then
                Throw New Bayan.Entities.Extensions.ReportException()
            End If

            ' Set on every call rather than once, so the current VacationTypes selection is in
            ' force before the rows are built.
            ConsiderVacationTypesArray = Me(MultiSelectionArrays.VacationTypes)


            Dim DS As New List(Of IEnumerable)
            DS.Add(GetEOMVacationCostDS)
            Return DS

        End Function

#End Region


#Region "Properties"

        Public Overrides ReadOnly Property GetStyle() As ReportStyle
            Get
                Return ReportStyle.Style2
            End Get
        End Property

        ''' <summary>
        ''' Cluster, property and session must all be non-empty, and the pay month must pass
        ''' CheckPayMonth. The last term rejects reconciliation amounts combined with a days-only
        ''' view, because reconciliation rows are produced only in the amount views. It uses And,
        ''' not AndAlso, so both helper calls run whenever that term is reached.
        ''' </summary>
        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                Return Not String.IsNullOrEmpty(ClusterCode) AndAlso _
                  Not String.IsNullOrEmpty(PropertyCode) AndAlso _
                  Not String.IsNullOrEmpty(SessionID) AndAlso _
                    CheckPayMonth(PayMonth) AndAlso Not (Helper.GetShowReconciliationAmount(FilterCriteiraObj) And Helper.GetVacationView(FilterCriteiraObj) = VacationViewOption.ByDays)
            End Get
        End Property

        ''' <summary>
        ''' Cache for HideSalaries; Nothing means the option has not been read yet.
        ''' </summary>
        Private _HideSalaries As Boolean?

        Public ReadOnly Property HideSalaries() As Boolean?
            Get
                ' The option is read once and kept, so the repeated reads inside the employee loop
                ' do not query the filter object again.
                If Not _HideSalaries.HasValue Then
                    _HideSalaries = Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.HideSalaries)
                End If
                Return _HideSalaries
            End Get
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Connection string and source go straight to the base report; nothing else is set up
        ''' here.
        ''' </summary>
        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)

        End Sub

#End Region

        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

        ''' <summary>
        ''' Level-2 values become the RecordTypeLevel2Code strings of the rows. There is no 2, and
        ''' the reconciliation codes 1 and 7 fall numerically between Open and Added and between
        ''' Adjust and Close.
        ''' </summary>
        Enum MonthlyPayrollVacationReportLevel2Type
            Open = 0
            OpenReconciliation = 1
            Added = 3
            Taken = 4
            Paid = 5
            Adjust = 6
            OtherReconciliation = 7
            Close = 8
            Consumed = 9
        End Enum

        ''' <summary>
        ''' Level-3 codes separate the days rows ("0") from the amount rows ("1"). GetProcessMethod
        ''' builds its only measure column from the Amount code.
        ''' </summary>
        Enum MonthlyPayrollVacationReportLevel3Type
            Days = 0
            Amount = 1
        End Enum

        ''' <summary>
        ''' Builds every report row. For each employee it converts the basic salary to master
        ''' currency. Then, for each vacation type, it clones a header row fourteen times (seven
        ''' days rows and seven amount rows) and fills the rows the selected view needs from the
        ''' month's balances. It appends them in Open, Added, Taken, Paid, Adjust, Close, Consumed
        ''' order. Reconciliation rows follow each vacation type when requested, and the employee's
        ''' total rows come after all of its vacation types.
        ''' </summary>
        Private Function GetEOMVacationCostDS() As List(Of EOMVacationCostView)

            Dim HeaderObjContainer As EOMVacationCostView = Nothing

            ' Runs before anything reads ConsideredPayrollMonths, which feeds both the
            ' reconciliation call and the exchange rates below.
            CreatePayMonthList(PeriodEnum.ByPayMonth)

            ' Reassigned with fresh header clones for each vacation type that needs reconciliation
            ' rows.
            Dim HasReconciliationAmountObj As EOMVacationCostView = Nothing
            Dim OtherReconciliationAmountObj As EOMVacationCostView = Nothing

            ' Each of these gets a new clone for every vacation type, so no value carries over
            ' from the previous type.
            Dim DaysMasterResult As EOMVacationCostView = Nothing
            Dim DaysAddedResult As EOMVacationCostView = Nothing
            Dim DaysTakenResult As EOMVacationCostView = Nothing
            Dim DaysPaidResult As EOMVacationCostView = Nothing
            Dim DaysAdjustResult As EOMVacationCostView = Nothing
            Dim DaysCloseResult As EOMVacationCostView = Nothing
            Dim DaysConsumedResult As EOMVacationCostView = Nothing

            Dim AmountMasterResult As EOMVacationCostView = Nothing
            Dim AmountAddedResult As EOMVacationCostView = Nothing
            Dim AmountTakenResult As EOMVacationCostView = Nothing
            Dim AmountPaidResult As EOMVacationCostView = Nothing
            Dim AmountAdjustResult As EOMVacationCostView = Nothing
            Dim AmountCloseResult As EOMVacationCostView = Nothing
            Dim AmountConsumedResult As EOMVacationCostView = Nothing

            ' Started afresh for each employee, so the total rows sum the employee's vacation
            ' types and are added after them.
            Dim DaysMasterTotal As EOMVacationCostView = Nothing
            Dim DaysAddedTotal As EOMVacationCostView = Nothing
            Dim DaysTakenTotal As EOMVacationCostView = Nothing
            Dim DaysPaidTotal As EOMVacationCostView = Nothing
            Dim DaysAdjustTotal As EOMVacationCostView = Nothing
            Dim DaysCloseTotal As EOMVacationCostView = Nothing
            Dim DaysConsumedTotal As EOMVacationCostView = Nothing

            Dim AmountMasterTotal As EOMVacationCostView = Nothing
            Dim AmountAddedTotal As EOMVacationCostView = Nothing
            Dim AmountTakenTotal As EOMVacationCostView = Nothing
            Dim AmountPaidTotal As EOMVacationCostView = Nothing
            Dim AmountAdjustTotal As EOMVacationCostView = Nothing
            Dim AmountCloseTotal As EOMVacationCostView = Nothing
            Dim AmountConsumedTotal As EOMVacationCostView = Nothing

            ' Display labels are looked up once, outside both loops. The level codes below are
            ' enum values turned into strings, so Taken becomes "4" and the Amount level becomes
            ' "1".
            Dim TotalDaysHeader = Lexicon.GetLexiconText("Days")
            Dim TotalAmountHeader = Lexicon.GetLexiconText("Amount")
            Dim RecordLevel1NameValue = Lexicon.GetLexiconText("TotalVacationBalances")
            Dim OpenValue = Lexicon.GetLexiconText("Open")
            Dim OpenReconciliationValue = Lexicon.GetLexiconText("OpenReconciliation")
            Dim AddedValue = Lexicon.GetLexiconText("Added")
            Dim TakenValue = Lexicon.GetLexiconText("Taken")
            Dim PaidValue = Lexicon.GetLexiconText("Paid")
            Dim AdjustValue = Lexicon.GetLexiconText("Adjust")
            Dim OtherReconciliationValue = Lexicon.GetLexiconText("OtherReconciliation")
            Dim CloseValue = Lexicon.GetLexiconText("Close")
            Dim ConsumedValue = Lexicon.GetLexiconText("Consumed")
            Dim RecordLevel3DaysValue = CInt(MonthlyPayrollVacationReportLevel3Type.Days).ToString
            Dim RecordLevel3AmountValue = CInt(MonthlyPayrollVacationReportLevel3Type.Amount).ToString
            ' Level-1 code placed on total rows in place of a vacation type code.
            Dim AllValue = "ALL"
            Dim RecordLevel2OpenCodeValue = CInt(MonthlyPayrollVacationReportLevel2Type.Open).ToString
            Dim RecordLevel2OpenReconciliationCodeValue = CInt(MonthlyPayrollVacationReportLevel2Type.OpenReconciliation).ToString
            Dim RecordLevel2AddedCodeValue = CInt(MonthlyPayrollVacationReportLevel2Type.Added).ToString
            Dim RecordLevel2TakenCodeValue = CInt(MonthlyPayrollVacationReportLevel2Type.Taken).ToString
            Dim RecordLevel2PaidCodeValue = CInt(MonthlyPayrollVacationReportLevel2Type.Paid).ToString
            Dim RecordLevel2AdjustCodeValue = CInt(MonthlyPayrollVacationReportLevel2Type.Adjust).ToString
            Dim RecordLevel2OtherReconciliationCodeValue = CInt(MonthlyPayrollVacationReportLevel2Type.OtherReconciliation).ToString
            Dim RecordLevel2CloseCodeValue = CInt(MonthlyPayrollVacationReportLevel2Type.Close).ToString
            Dim RecordLevel2ConsumedCodeValue = CInt(MonthlyPayrollVacationReportLevel2Type.Consumed).ToString

            ' The view decides which row sets are produced: ByDays gives the days set, ByAmount
            ' the amount set, and ByDaysAndAmount both.
            Dim VacationViewType As VacationViewOption = Helper.GetVacationView(FilterCriteiraObj)
            Dim ShowTotalVacationBalances As Boolean = Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowTotalVacationBalances)
            Dim ShowReconciliationAmount As Boolean = Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowReconciliationAmount)
            ' The main setup's month-days mode is passed unchanged to every day-rate calculation.
            Dim MonthDaysModeCode As String = ST.GetMainSetup(ClusterCode, PropertyCode).MonthDaysMode.MonthDaysModeCode

            ' Keeps only accrued vacation types, and, when the VacationTypes selection is in
            ' force, only the selected codes among them. An empty selection in force leaves no
            ' types and therefore no vacation rows.
            Dim VacationTypeList = (From V In ST.GetVacationTypes(ClusterCode, PropertyCode)
                                    Where V.Accrued AndAlso
                                          (Not ConsiderVacationTypesArray OrElse (ConsiderVacationTypesArray AndAlso VacationTypesArray.Contains(V.VacationTypeCode)))).ToList()


            Dim FinalResult As New List(Of EOMVacationCostView)

            ' Current-month balances, looked up in the loop by employee number and vacation type
            ' code joined with an underscore.
            Dim MonthlyPayrollVacationDictionary = GetMonthlyPayrollVacationDictionary()

            Dim ReconciliationDS As List(Of MonthlyPayrollVacation) = Nothing
            Dim PrevMonthlyPayrollVacationDictionary As Dictionary(Of String, MonthlyPayrollVacationView) = Nothing
            Dim PrevMonthlyPayrollDictionary As Dictionary(Of String, MonthlyPayrollView) = Nothing
            ' Previous-month data is loaded only when reconciliation is on. Otherwise these three
            ' variables stay Nothing, and every use below is guarded by ShowReconciliationAmount.
            If ShowReconciliationAmount Then
                ' Reconciliation records are computed for the first considered payroll month from
                ' this month's and the previous month's vacation rows.
                ReconciliationDS = PR.GetMonthlyPayrollVacationCostReconciliation(ClusterCode, PropertyCode, ConsideredPayrollMonths.First(), MonthlyPayrollVacationDS, PrevMonthlyPayrollVacationDS)
                PrevMonthlyPayrollDictionary = GetPrevMonthlyPayrollDictionary()
                PrevMonthlyPayrollVacationDictionary = GetPrevMonthlyPayrollVacationDictionary()
            End If


            ' In the loop, entitlements are looked up by employee and vacation type, and profiles
            ' by employee number alone.
            Dim EmployeeVacationEntitlementDictionary = GetEmployeeVacationEntitlementsDictionary()
            Dim EmployeeVacationProfileDictionary = GetEmployeeProfileDictionary()

            ' Rates to master currency for the considered months. Each employee row picks its own
            ' rate by cluster, property and currency.
            Dim ExchageRates = Helper.GetConvertedExchangeRates(PR, DataContext, ClusterCode, PropertyCode, MasterCurrency.CurrencyCode, ConsideredPayrollMonths)
            Dim EmployeeTable = MonthlyPayRollInThreeLevelAdminUnitsDependOnProfile
            Dim VacationTypeRate As Decimal
            ' The currency format string goes on every row. The master currency's decimals also go
            ' to each rate calculation.
            Dim StringFormat = Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormatCustome, MasterCurrency.CurrencyDecimals.ToString)
            Dim AmountDecimalPoints = MasterCurrency.CurrencyDecimals



            ' One pass per employee row. All output for an employee, totals included, is appended
            ' before the next employee starts.
            For Each EmployeeObj In EmployeeTable

                ' Exactly one rate must match. SingleOrDefault throws when two match, and with no
                ' match it yields Nothing, so reading MExchangeRate then fails.
                Dim ExchangeRate = (From Ex As ExchangeRateView In ExchageRates
                                    Where (Ex.ClusterCode = EmployeeObj.ClusterCode And _
                                           Ex.PropertyCode = EmployeeObj.PropertyCode And _
                                           Ex.CurrencyCode = EmployeeObj.CurrencyCode)).SingleOrDefault.MExchangeRate

                ' Indexing the profile dictionary requires a profile for every employee in the
                ' table; a missing one throws KeyNotFoundException.
                Dim OffDayPerMonth = EmployeeVacationProfileDictionary(EmployeeObj.EmployeeNumber).OffdayPerMonth

                'Init Container HeaderObj for every employee
                HeaderObjContainer = New EOMVacationCostView()
                ' Nothing marks that no vacation type has been totalled yet for this employee. The
                ' first type with balances then seeds the total rows by cloning instead of adding.
                DaysMasterTotal = Nothing
                AmountMasterTotal = Nothing
                ' Identity, admin-unit and ordering fields are set once per employee, and every
                ' row cloned below inherits them.
                With HeaderObjContainer
                    .ClusterCode = EmployeeObj.ClusterCode
                    .PropertyCode = EmployeeObj.PropertyCode
                    .EmployeeNumber = EmployeeObj.EmployeeNumber
                    .EmployeeName = EmployeeObj.EmployeeName
                    .UnitCode = EmployeeObj.UnitCode
                    .UnitName = EmployeeObj.UnitName
                    .RecordOrder = EmployeeObj.RecordOrder
                    .Level1UnitCode = EmployeeObj.Level1UnitCode
                    .Level1UnitName = EmployeeObj.Level1UnitName
                    .Level1RecordOrder = EmployeeObj.Level1RecordOrder
                    .Level2UnitCode = EmployeeObj.Level2UnitCode
                    .Level2UnitName = EmployeeObj.Level2UnitName
                    .Level2RecordOrder = EmployeeObj.Level2RecordOrder
                    .Level3UnitCode = EmployeeObj.Level3UnitCode
                    .Level3UnitName = EmployeeObj.Level3UnitName
                    .Level3RecordOrder = EmployeeObj.Level3RecordOrder
                    .StartDate = EmployeeVacationProfileDictionary(EmployeeObj.EmployeeNumber).StartDate
                    ' Salary converted to master currency; for example, 3000 at a rate of 0.25
                    ' gives 750.
                    .BasicSalary = CDec(EmployeeObj.BasicSalary) * ExchangeRate
                    .CurrencyFormat = StringFormat
                End With

                ' Captured before the salary may be blanked, so the rates and the Taken amount use
                ' the real converted salary even when salaries are hidden.
                Dim EmployeeBasicSalary As Decimal = HeaderObjContainer.BasicSalary
                ' The displayed salary is zeroed when salaries are hidden or when
                ' UserEmployeeTypes gives False for the employee's type. Or evaluates both sides,
                ' so UserEmployeeTypes is read for every employee.
                If HideSalaries Or Not UserEmployeeTypes(EmployeeObj.EmployeeTypeCode) Then
                    HeaderObjContainer.BasicSalary = 0
                End If

                ' For each vacation type: compute the day rate, stamp the type on the header,
                ' clone the row set, then fill and append the rows.
                For Each VacationTypeObj In VacationTypeList

                    Dim EmployeeVacationEntitlementView As EmployeeVacationEntitlementView = Nothing
                    Dim EmployeeEntitlementDays As Decimal = 0
                    ' Entitlement is optional; without an entry the rate is computed with 0
                    ' entitlement days. A fractional entitlement is kept as is.
                    If EmployeeVacationEntitlementDictionary.TryGetValue(EmployeeObj.EmployeeNumber & "_" & VacationTypeObj.VacationTypeCode, EmployeeVacationEntitlementView) Then
                        EmployeeEntitlementDays = EmployeeVacationEntitlementView.EntitlementDays
                    End If
                    ' Rate per vacation day for this type, from its cost mode, the month-days
                    ' mode, off days, payroll days, entitlement and the real converted salary. It
                    ' prices every amount row except Taken.
                    VacationTypeRate = GetEmployeeVacationDayRate(VacationTypeObj.CostModeCode, MonthDaysModeCode, OffDayPerMonth, EmployeeObj.MonthPayrollDays, EmployeeEntitlementDays, AmountDecimalPoints, EmployeeBasicSalary)

                    ' Level-1 fields are written to the shared header before cloning, so each
                    ' clone carries this vacation type. The next type overwrites them.
                    With HeaderObjContainer
                        .RecordTypeLevel1Code = VacationTypeObj.VacationTypeCode
                        .RecordTypeLevel1Name = If(DisplayAlternateNames, VacationTypeObj.VacationTypeNameAlternate, VacationTypeObj.VacationTypeName)
                    End With


                    ' All fourteen rows are cloned up front even when the view uses only one set;
                    ' rows outside the view are simply never added.
                    DaysMasterResult = HeaderObjContainer.Clone
                    DaysAddedResult = HeaderObjContainer.Clone
                    DaysTakenResult = HeaderObjContainer.Clone
                    DaysPaidResult = HeaderObjContainer.Clone
                    DaysAdjustResult = HeaderObjContainer.Clone
                    DaysCloseResult = HeaderObjContainer.Clone
                    DaysConsumedResult = HeaderObjContainer.Clone

                    AmountMasterResult = HeaderObjContainer.Clone
                    AmountAddedResult = HeaderObjContainer.Clone
                    AmountTakenResult = HeaderObjContainer.Clone
                    AmountPaidResult = HeaderObjContainer.Clone
                    AmountAdjustResult = HeaderObjContainer.Clone
                    AmountCloseResult = HeaderObjContainer.Clone
                    AmountConsumedResult = HeaderObjContainer.Clone

                    Dim MonthlyPayrollVacationView As MonthlyPayrollVacationView = Nothing
                    ' Without a balance row for this employee and type, no days, amount or total
                    ' rows are produced for the type. The reconciliation block further down still
                    ' runs.
                    If MonthlyPayrollVacationDictionary.TryGetValue(EmployeeObj.EmployeeNumber & "_" & VacationTypeObj.VacationTypeCode, MonthlyPayrollVacationView) Then

                        If VacationViewType = VacationViewOption.ByDays Or VacationViewType = VacationViewOption.ByDaysAndAmount Then

                            'Days
                            DaysMasterResult.RecordTypeLevel2Code = RecordLevel2OpenCodeValue
                            DaysAddedResult.RecordTypeLevel2Code = RecordLevel2AddedCodeValue
                            DaysTakenResult.RecordTypeLevel2Code = RecordLevel2TakenCodeValue
                            DaysPaidResult.RecordTypeLevel2Code = RecordLevel2PaidCodeValue
                            DaysAdjustResult.RecordTypeLevel2Code = RecordLevel2AdjustCodeValue
                            DaysCloseResult.RecordTypeLevel2Code = RecordLevel2CloseCodeValue
                            DaysConsumedResult.RecordTypeLevel2Code = RecordLevel2ConsumedCodeValue

                            'Level2OpenName,
                            DaysMasterResult.RecordTypeLevel2Name = OpenValue

                            'Level2AddedName,
                            DaysAddedResult.RecordTypeLevel2Name = AddedValue

                            'Level2TakenName,
                            DaysTakenResult.RecordTypeLevel2Name = TakenValue

                            'Level2PaidName,
                            DaysPaidResult.RecordTypeLevel2Name = PaidValue

                            'Level2AdjustName,
                            DaysAdjustResult.RecordTypeLevel2Name = AdjustValue

                            'Level2CloseName,
                            DaysCloseResult.RecordTypeLevel2Name = CloseValue

                            'Level2ConsumedName
                            DaysConsumedResult.RecordTypeLevel2Name = ConsumedValue

                            ' Level-3 code "0" marks every row of this set as a days row.
                            DaysMasterResult.RecordTypeLevel3Code = RecordLevel3DaysValue
                            DaysAddedResult.RecordTypeLevel3Code = RecordLevel3DaysValue
                            DaysTakenResult.RecordTypeLevel3Code = RecordLevel3DaysValue
                            DaysPaidResult.RecordTypeLevel3Code = RecordLevel3DaysValue
                            DaysAdjustResult.RecordTypeLevel3Code = RecordLevel3DaysValue
                            DaysCloseResult.RecordTypeLevel3Code = RecordLevel3DaysValue
                            DaysConsumedResult.RecordTypeLevel3Code = RecordLevel3DaysValue

                            DaysMasterResult.RecordTypeLevel3Name = TotalDaysHeader
                            DaysAddedResult.RecordTypeLevel3Name = TotalDaysHeader
                            DaysTakenResult.RecordTypeLevel3Name = TotalDaysHeader
                            DaysPaidResult.RecordTypeLevel3Name = TotalDaysHeader
                            DaysAdjustResult.RecordTypeLevel3Name = TotalDaysHeader
                            DaysCloseResult.RecordTypeLevel3Name = TotalDaysHeader
                            DaysConsumedResult.RecordTypeLevel3Name = TotalDaysHeader

                            'Level2OpenDays,
                            DaysMasterResult.Amount = MonthlyPayrollVacationView.OpenBalance

                            'Level2AddedDays,
                            DaysAddedResult.Amount = MonthlyPayrollVacationView.Added


                            'Level2TakenDays,
                            DaysTakenResult.Amount = MonthlyPayrollVacationView.Taken

                            'Level2PaidDays,
                            DaysPaidResult.Amount = MonthlyPayrollVacationView.Paid

                            'Level2AdjustDays,
                            DaysAdjustResult.Amount = MonthlyPayrollVacationView.Adjustment

                            'Level2CloseDays,
                            DaysCloseResult.Amount = MonthlyPayrollVacationView.CloseBalance

                            ' Consumed is the share of the opening balance used this month, as a
                            ' percentage rounded to two places away from zero. For example, open
                            ' 20, taken 3, paid 1 and adjustment 0 give 4 * 100 / 20 = 20.00. With
                            ' a zero opening balance the division is skipped, and the row keeps
                            ' the Amount it was cloned with; this method never sets an Amount on
                            ' the header.
                            If MonthlyPayrollVacationView.OpenBalance <> 0 Then
                                DaysConsumedResult.Amount = Math.Round(((MonthlyPayrollVacationView.Taken + MonthlyPayrollVacationView.Paid + MonthlyPayrollVacationView.Adjustment) * 100) / (MonthlyPayrollVacationView.OpenBalance), 2, MidpointRounding.AwayFromZero)
                            End If

                            ' Appended in this fixed order, Open first and Consumed last.
                            FinalResult.Add(DaysMasterResult)
                            FinalResult.Add(DaysAddedResult)
                            FinalResult.Add(DaysTakenResult)
                            FinalResult.Add(DaysPaidResult)
                            FinalResult.Add(DaysAdjustResult)
                            FinalResult.Add(DaysCloseResult)
                            FinalResult.Add(DaysConsumedResult)

                        End If

                        ' Amount set in master currency, using the same level-2 codes as the days
                        ' set with level-3 code "1".
                        If VacationViewType = VacationViewOption.ByAmount Or VacationViewType = VacationViewOption.ByDaysAndAmount Then

                            'Amount
                            AmountMasterResult.RecordTypeLevel2Code = RecordLevel2OpenCodeValue
                            AmountAddedResult.RecordTypeLevel2Code = RecordLevel2AddedCodeValue
                            AmountTakenResult.RecordTypeLevel2Code = RecordLevel2TakenCodeValue
                            AmountPaidResult.RecordTypeLevel2Code = RecordLevel2PaidCodeValue
                            AmountAdjustResult.RecordTypeLevel2Code = RecordLevel2AdjustCodeValue
                            AmountCloseResult.RecordTypeLevel2Code = RecordLevel2CloseCodeValue
                            AmountConsumedResult.RecordTypeLevel2Code = RecordLevel2ConsumedCodeValue

                            'Level2OpenName
                            AmountMasterResult.RecordTypeLevel2Name = OpenValue

                            'Level2AddedName
                            AmountAddedResult.RecordTypeLevel2Name = AddedValue

                            '' Taken Name
                            AmountTakenResult.RecordTypeLevel2Name = TakenValue

                            '' Paid Name
                            AmountPaidResult.RecordTypeLevel2Name = PaidValue

                            '' Adjust Name
                            AmountAdjustResult.RecordTypeLevel2Name = AdjustValue
                            'Level2CloseName
                            AmountCloseResult.RecordTypeLevel2Name = CloseValue
                            AmountConsumedResult.RecordTypeLevel2Name = ConsumedValue

                            AmountMasterResult.RecordTypeLevel3Code = RecordLevel3AmountValue
                            AmountAddedResult.RecordTypeLevel3Code = RecordLevel3AmountValue
                            AmountTakenResult.RecordTypeLevel3Code = RecordLevel3AmountValue
                            AmountPaidResult.RecordTypeLevel3Code = RecordLevel3AmountValue
                            AmountAdjustResult.RecordTypeLevel3Code = RecordLevel3AmountValue
                            AmountCloseResult.RecordTypeLevel3Code = RecordLevel3AmountValue
                            AmountConsumedResult.RecordTypeLevel3Code = RecordLevel3AmountValue

                            AmountMasterResult.RecordTypeLevel3Name = TotalAmountHeader
                            AmountAddedResult.RecordTypeLevel3Name = TotalAmountHeader
                            AmountTakenResult.RecordTypeLevel3Name = TotalAmountHeader
                            AmountPaidResult.RecordTypeLevel3Name = TotalAmountHeader
                            AmountAdjustResult.RecordTypeLevel3Name = TotalAmountHeader
                            AmountCloseResult.RecordTypeLevel3Name = TotalAmountHeader
                            AmountConsumedResult.RecordTypeLevel3Name = ConsumedValue


                            ' For types flagged RequiresBOMapping while reconciliation is on, the
                            ' opening amount is priced at the previous month's rate instead of
                            ' this month's. If the employee has no previous payroll row, or no
                            ' previous balance for the type, the Open amount keeps the value it
                            ' was cloned with.
                            If VacationTypeObj.RequiresBOMapping And ShowReconciliationAmount Then
                                Dim PrevPayrollObj As MonthlyPayrollView = Nothing
                                Dim PrevMonthlyPayrollVacationView As MonthlyPayrollVacationView = Nothing
                                If PrevMonthlyPayrollDictionary.TryGetValue(EmployeeObj.EmployeeNumber, PrevPayrollObj) Then
                                    If PrevMonthlyPayrollVacationDictionary.TryGetValue(EmployeeObj.EmployeeNumber & "_" & VacationTypeObj.VacationTypeCode, PrevMonthlyPayrollVacationView) Then

                                        ' The previous rate uses last month's payroll days and
                                        ' salary, converted at this month's exchange rate,
                                        ' together with this month's entitlement days. For
                                        ' example, a close balance of 10 days at a previous rate
                                        ' of 25 gives an Open amount of 250.
                                        Dim PrevVacationTypeRate = GetEmployeeVacationDayRate(VacationTypeObj.CostModeCode, MonthDaysModeCode, OffDayPerMonth, PrevPayrollObj.MonthPayrollDays, EmployeeEntitlementDays, AmountDecimalPoints, PrevPayrollObj.BasicSalary * ExchangeRate)
                                        'Amount Master = Close date balance of the previous month * ( Salary rate of the previous month )
                                        AmountMasterResult.Amount = PrevMonthlyPayrollVacationView.CloseBalance * PrevVacationTypeRate
                                    End If
                                End If

                            Else
                                ' Otherwise the opening days are priced at this month's rate.
                                AmountMasterResult.Amount = MonthlyPayrollVacationView.OpenBalance * VacationTypeRate
                            End If
                            AmountAddedResult.Amount = MonthlyPayrollVacationView.Added * VacationTypeRate
                            ' Taken is priced at the daily salary, not the vacation rate. A
                            ' converted salary of 750 over 30 payroll days gives 25 a day, so 2
                            ' days taken cost 50. A zero MonthPayrollDays throws
                            ' DivideByZeroException.
                            AmountTakenResult.Amount = MonthlyPayrollVacationView.Taken * (EmployeeBasicSalary / EmployeeObj.MonthPayrollDays)
                            AmountPaidResult.Amount = MonthlyPayrollVacationView.Paid * VacationTypeRate
                            AmountAdjustResult.Amount = MonthlyPayrollVacationView.Adjustment * VacationTypeRate
                            AmountCloseResult.Amount = MonthlyPayrollVacationView.CloseBalance * VacationTypeRate

                            ' Same percentage as in the days set, taken over the money amounts,
                            ' and skipped when the Open amount is zero.
                            If AmountMasterResult.Amount <> 0 Then
                                AmountConsumedResult.Amount = Math.Round(((AmountTakenResult.Amount + AmountPaidResult.Amount + AmountAdjustResult.Amount) * 100) / AmountMasterResult.Amount, 2, MidpointRounding.AwayFromZero)
                            End If

                            FinalResult.Add(AmountMasterResult)
                            FinalResult.Add(AmountAddedResult)
                            FinalResult.Add(AmountTakenResult)
                            FinalResult.Add(AmountPaidResult)
                            FinalResult.Add(AmountAdjustResult)
                            FinalResult.Add(AmountCloseResult)
                            FinalResult.Add(AmountConsumedResult)

                        End If

                        ' Only vacation types that have a balance row are counted in the totals,
                        ' because this block sits inside that lookup.
                        If ShowTotalVacationBalances Then
                            If VacationViewType = VacationViewOption.ByDays Or VacationViewType = VacationViewOption.ByDaysAndAmount Then

                                'If this is empty then this is the first item
                                If DaysMasterTotal Is Nothing Then

                                    ' The first type's rows are copied, not referenced, so adding
                                    ' later types to the totals leaves rows already in FinalResult
                                    ' unchanged. The copied Consumed row already holds the correct
                                    ' percentage for a single type.
                                    DaysMasterTotal = DaysMasterResult.Clone
                                    DaysAddedTotal = DaysAddedResult.Clone
                                    DaysTakenTotal = DaysTakenResult.Clone
                                    DaysPaidTotal = DaysPaidResult.Clone
                                    DaysAdjustTotal = DaysAdjustResult.Clone
                                    DaysCloseTotal = DaysCloseResult.Clone
                                    DaysConsumedTotal = DaysConsumedResult.Clone

                                    '' All thing to ALL and Put the title 
                                    DaysMasterTotal.RecordTypeLevel1Code = AllValue
                                    DaysAddedTotal.RecordTypeLevel1Code = AllValue
                                    DaysTakenTotal.RecordTypeLevel1Code = AllValue
                                    DaysPaidTotal.RecordTypeLevel1Code = AllValue
                                    DaysAdjustTotal.RecordTypeLevel1Code = AllValue
                                    DaysCloseTotal.RecordTypeLevel1Code = AllValue
                                    DaysConsumedTotal.RecordTypeLevel1Code = AllValue

                                    ' Relabelling level 1 groups the totals under ALL and the
                                    ' TotalVacationBalances text, while each row keeps its level-2
                                    ' and level-3 codes.
                                    DaysMasterTotal.RecordTypeLevel1Name = RecordLevel1NameValue
                                    DaysAddedTotal.RecordTypeLevel1Name = RecordLevel1NameValue
                                    DaysTakenTotal.RecordTypeLevel1Name = RecordLevel1NameValue
                                    DaysPaidTotal.RecordTypeLevel1Name = RecordLevel1NameValue
                                    DaysAdjustTotal.RecordTypeLevel1Name = RecordLevel1NameValue
                                    DaysCloseTotal.RecordTypeLevel1Name = RecordLevel1NameValue
                                    DaysConsumedTotal.RecordTypeLevel1Name = RecordLevel1NameValue

                                Else

                                    ' Each later type adds its amounts row by row.
                                    DaysMasterTotal.Amount += DaysMasterResult.Amount
                                    DaysAddedTotal.Amount += DaysAddedResult.Amount
                                    DaysTakenTotal.Amount += DaysTakenResult.Amount
                                    DaysPaidTotal.Amount += DaysPaidResult.Amount
                                    DaysAdjustTotal.Amount += DaysAdjustResult.Amount
                                    DaysCloseTotal.Amount += DaysCloseResult.Amount
                                    ' Consumed is recomputed from the summed totals rather than
                                    ' added up. Type A with open 20 and 4 used, plus type B with
                                    ' open 10 and 1 used, gives 5 * 100 / 30 = 16.67, not 20 + 10
                                    ' = 30. A zero total opening balance sets it to 0.
                                    If DaysMasterTotal.Amount <> 0 Then
                                        DaysConsumedTotal.Amount = Math.Round(((DaysTakenTotal.Amount + DaysPaidTotal.Amount + DaysAdjustTotal.Amount) * 100) / DaysMasterTotal.Amount, 2, MidpointRounding.AwayFromZero)
                                    Else
                                        DaysConsumedTotal.Amount = 0
                                    End If

                                End If

                            End If
                            If VacationViewType = VacationViewOption.ByAmount Or VacationViewType = VacationViewOption.ByDaysAndAmount Then

                                ' Amount totals follow the same pattern: seed by cloning on the
                                ' first type, then add.
                                If AmountMasterTotal Is Nothing Then
                                    'If this is the first Obj in the Total Row then clone every thing
                                    AmountMasterTotal = AmountMasterResult.Clone()
                                    AmountAddedTotal = AmountAddedResult.Clone()
                                    AmountTakenTotal = AmountTakenResult.Clone()
                                    AmountPaidTotal = AmountPaidResult.Clone()
                                    AmountAdjustTotal = AmountAdjustResult.Clone()
                                    AmountCloseTotal = AmountCloseResult.Clone()
                                    AmountConsumedTotal = AmountConsumedResult.Clone()

                                    '' All thing to ALL and Put the title 
                                    AmountMasterTotal.RecordTypeLevel1Code = AllValue
                                    AmountAddedTotal.RecordTypeLevel1Code = AllValue
                                    AmountTakenTotal.RecordTypeLevel1Code = AllValue
                                    AmountPaidTotal.RecordTypeLevel1Code = AllValue
                                    AmountAdjustTotal.RecordTypeLevel1Code = AllValue
                                    AmountCloseTotal.RecordTypeLevel1Code = AllValue
                                    AmountConsumedTotal.RecordTypeLevel1Code = AllValue

                                    AmountMasterTotal.RecordTypeLevel1Name = RecordLevel1NameValue 'Vacation Balance
                                    AmountAddedTotal.RecordTypeLevel1Name = RecordLevel1NameValue 'Vacation Balance
                                    AmountTakenTotal.RecordTypeLevel1Name = RecordLevel1NameValue 'Vacation Balance
                                    AmountPaidTotal.RecordTypeLevel1Name = RecordLevel1NameValue 'Vacation Balance
                                    AmountAdjustTotal.RecordTypeLevel1Name = RecordLevel1NameValue 'Vacation Balance
                                    AmountCloseTotal.RecordTypeLevel1Name = RecordLevel1NameValue 'Vacation Balance
                                    AmountConsumedTotal.RecordTypeLevel1Name = RecordLevel1NameValue 'Vacation Balance
                                Else
                                    'Else add the current values to the previous values
                                    AmountMasterTotal.Amount += AmountMasterResult.Amount
                                    AmountAddedTotal.Amount += AmountAddedResult.Amount
                                    AmountTakenTotal.Amount += AmountTakenResult.Amount
                                    AmountPaidTotal.Amount += AmountPaidResult.Amount
                                    AmountAdjustTotal.Amount += AmountAdjustResult.Amount
                                    AmountCloseTotal.Amount += AmountCloseResult.Amount
                                    ' The percentage is rebuilt from the summed money amounts, and
                                    ' set to 0 when the summed Open amount is zero.
                                    If AmountMasterTotal.Amount <> 0 Then
                                        AmountConsumedTotal.Amount = Math.Round(((AmountTakenTotal.Amount + AmountPaidTotal.Amount + AmountAdjustTotal.Amount) * 100) / AmountMasterTotal.Amount, 2, MidpointRounding.AwayFromZero)
                                    Else
                                        AmountConsumedTotal.Amount = 0
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Reconciliation rows need reconciliation on, a type flagged RequiresBOMapping
                    ' and an amount view. They are produced even when the type has no balance row
                    ' this month.
                    If VacationTypeObj.RequiresBOMapping And ShowReconciliationAmount And (VacationViewType = VacationViewOption.ByAmount Or VacationViewType = VacationViewOption.ByDaysAndAmount) Then

                        HasReconciliationAmountObj = HeaderObjContainer.Clone()
                        OtherReconciliationAmountObj = HeaderObjContainer.Clone()


                        ' Takes the first record that matches cluster, property, employee and
                        ' vacation type. ReconciliationDS is loaded here because the same option
                        ' guards both places.
                        Dim ReconciliationDSObj = (From MPV As MonthlyPayrollVacation In ReconciliationDS
                                                        Where MPV.ClusterCode = EmployeeObj.ClusterCode And MPV.PropertyCode = EmployeeObj.PropertyCode And MPV.EmployeeNumber = EmployeeObj.EmployeeNumber And MPV.VacationTypeCode = VacationTypeObj.VacationTypeCode).FirstOrDefault

                        ' Without a record, both rows are still appended below, carrying only the
                        ' header and vacation type fields.
                        If Not ReconciliationDSObj Is Nothing Then

                            HasReconciliationAmountObj.RecordTypeLevel2Code = RecordLevel2OpenReconciliationCodeValue
                            OtherReconciliationAmountObj.RecordTypeLevel2Code = RecordLevel2OtherReconciliationCodeValue

                            'Level2OpenReconciliationName
                            HasReconciliationAmountObj.RecordTypeLevel2Name = OpenReconciliationValue
                            'Level2OtherReconciliationName
                            OtherReconciliationAmountObj.RecordTypeLevel2Name = OtherReconciliationValue

                            HasReconciliationAmountObj.RecordTypeLevel3Code = RecordLevel3AmountValue
                            OtherReconciliationAmountObj.RecordTypeLevel3Code = RecordLevel3AmountValue

                            HasReconciliationAmountObj.RecordTypeLevel3Name = TotalAmountHeader
                            OtherReconciliationAmountObj.RecordTypeLevel3Name = TotalAmountHeader

                            ' OpenBalance.Value is read directly, so a found record must carry an
                            ' opening balance.
                            HasReconciliationAmountObj.Amount = ReconciliationDSObj.OpenBalance.Value

                            ' Other reconciliation is the sum of the record's added, adjustment
                            ' and taken values; paid is not part of it.
                            OtherReconciliationAmountObj.Amount = CDec(ReconciliationDSObj.Added + ReconciliationDSObj.Adjustment + ReconciliationDSObj.Taken)
                        End If

                        FinalResult.Add(HasReconciliationAmountObj)
                        FinalResult.Add(OtherReconciliationAmountObj)
                    End If
                Next

                ' The employee's total rows go after all of its vacation-type rows, days totals
                ' before amount totals. A total set that no type seeded stays Nothing and is left
                ' out.
                If ShowTotalVacationBalances Then
                    If VacationTypeList.Count > 0 Then
                        If DaysMasterTotal IsNot Nothing Then
                            FinalResult.Add(DaysMasterTotal)
                            FinalResult.Add(DaysAddedTotal)
                            FinalResult.Add(DaysTakenTotal)
                            FinalResult.Add(DaysPaidTotal)
                            FinalResult.Add(DaysAdjustTotal)
                            FinalResult.Add(DaysCloseTotal)
                            FinalResult.Add(DaysConsumedTotal)
                        End If
                        If AmountMasterTotal IsNot Nothing Then
                            FinalResult.Add(AmountMasterTotal)
                            FinalResult.Add(AmountAddedTotal)
                            FinalResult.Add(AmountTakenTotal)
                            FinalResult.Add(AmountPaidTotal)
                            FinalResult.Add(AmountAdjustTotal)
                            FinalResult.Add(AmountCloseTotal)
                            FinalResult.Add(AmountConsumedTotal)
                        End If
                    End If
                End If
            Next
            ' A flat list of rows across all employees, in the order they were appended.
            Return FinalResult
        End Function

        ''' <summary>
        ''' Create Dictionary "EmpoyeeNumber,VacationTypeCode", MonthlyPayrollVacationView 
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function GetMonthlyPayrollVacationDictionary() As Dictionary(Of String, MonthlyPayrollVacationView)


            ' Only rows for the report's cluster and property are kept. Missing figures become 0,
            ' so the arithmetic in the loop never meets Nothing. The key joins employee number and
            ' vacation type code with an underscore, the same form the loop builds.
            Dim MonthlyPayrollVacationView = From PV As MonthlyPayrollVacation In MonthlyPayrollVacationDS
                                             Where PV.ClusterCode = ClusterCode And PV.PropertyCode = PropertyCode
                                             Select New MonthlyPayrollVacationView With {.Key = PV.EmployeeNumber & "_" & PV.VacationTypeCode _
                                                                                        , .OpenBalance = If(PV.OpenBalance.HasValue, PV.OpenBalance.Value, 0) _
                                                                                        , .Added = If(PV.Added.HasValue, PV.Added.Value, 0) _
                                                                                        , .Taken = If(PV.Taken.HasValue, PV.Taken.Value, 0) _
                                                                                        , .Paid = If(PV.Paid.HasValue, PV.Paid.Value, 0) _
                                                                                        , .Adjustment = If(PV.Adjustment.HasValue, PV.Adjustment.Value, 0) _
                                                                                        , .CloseBalance = If(PV.CloseBalance.HasValue, PV.CloseBalance.Value, 0) _
                                                                                        }

            ' ToDictionary throws ArgumentException when two rows share a key, so there must be at
            ' most one row per employee and vacation type.
            Return MonthlyPayrollVacationView.ToDictionary(Function(x) x.Key)

        End Function

        ''' <summary>
        ''' Create Dictionary "EmpoyeeNumber,VacationTypeCode", MonthlyPayrollVacationView
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function GetPrevMonthlyPayrollVacationDictionary() As Dictionary(Of String, MonthlyPayrollVacationView)

            ' With no previous payroll month an empty dictionary is returned. Every lookup then
            ' misses, and the Open amount keeps its cloned value.
            If PrevPayrollMonth Is Nothing Then Return New Dictionary(Of String, MonthlyPayrollVacationView)
            ' Only CloseBalance is projected, as it is the one field the reconciliation pricing
            ' reads.
            Dim MonthlyPayrollVacationView = From PV As MonthlyPayrollVacation In PrevMonthlyPayrollVacationDS
                                             Where PV.ClusterCode = ClusterCode And PV.PropertyCode = PropertyCode
                                             Select New MonthlyPayrollVacationView With {.Key = PV.EmployeeNumber & "_" & PV.VacationTypeCode _
                                                                                        , .CloseBalance = If(PV.CloseBalance.HasValue, PV.CloseBalance.Value, 0) _
                                                                                        }

            ' Duplicate employee and vacation type pairs make ToDictionary throw here as well.
            Return MonthlyPayrollVacationView.ToDictionary(Function(x) x.Key)

        End Function

        ''' <summary>
        '''Create Dictionary "EmpoyeeNumber", MonthlyPayrollView
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Function GetPrevMonthlyPayrollDictionary() As Dictionary(Of String, MonthlyPayrollView)

            ' The same empty-dictionary rule applies when there is no previous payroll month.
            If PrevPayrollMonth Is Nothing Then Return New Dictionary(Of String, MonthlyPayrollView)
            Dim MonthlyPayrollDBContext = New MonthlyPayrollPrst(DataContext)

            ' Monthly payroll rows of the previous pay month, limited to the report's cluster and
            ' property.
            Dim iq = (From PV As MonthlyPayroll In MonthlyPayrollDBContext.GetAll()
                      Where (PV.ClusterCode = ClusterCode And PV.PropertyCode = PropertyCode And PV.PayMonth = PrevPayrollMonth.PayMonth))


            ' Payroll days fall back to the payroll month's days when the employee row has none.
            ' BasicSalary.Value requires a salary on every row. The salary stays in the employee's
            ' currency and is converted where it is used.
            Dim MonthlyPayrollView = (From PV As MonthlyPayroll In iq
                                    Select New MonthlyPayrollView With {.EmployeeNumber = PV.EmployeeNumber, _
                                                                             .MonthPayrollDays = CInt(If(PV.MonthPayrollDays.HasValue, PV.MonthPayrollDays.Value, PV.PayrollMonth.MonthPayrollDays)), _
                                                                             .BasicSalary = PV.BasicSalary.Value} _
                                              )

            ' Keyed by employee number alone; a second row for the same employee makes
            ' ToDictionary throw.
            Return MonthlyPayrollView.ToDictionary(Function(x) x.EmployeeNumber)

        End Function

        ''' <summary>
        ''' Balance figures for one employee and vacation type, zero where the source was Nothing.
        ''' The previous-month projection fills only Key and CloseBalance.
        ''' </summary>
        Class MonthlyPayrollVacationView
            Public Property Key As String
            Public Property VacationTypeCode As String
            Public Property OpenBalance As Decimal
            Public Property Added As Decimal
            Public Property Paid As Decimal
            Public Property Adjustment As Decimal
            Public Property Taken As Decimal
            Public Property CloseBalance As Decimal


        End Class

        ''' <summary>
        ''' Looked up by EmployeeNumber &amp; "_" &amp; VacationTypeCode; EntitlementDays is used
        ''' as is.
        ''' </summary>
        Class EmployeeVacationEntitlementView
            Public Property Key As String
            Public Property EntitlementDays As Decimal
        End Class

        ''' <summary>
        ''' Profile data looked up by employee number: OffdayPerMonth feeds the day rate, and
        ''' StartDate is copied onto every row of the employee.
        ''' </summary>
        Class EmployeeProfileView
            Public Property Key As String
            Public Property OffdayPerMonth As Integer
            Public Property StartDate As Date
        End Class

        ''' <summary>
        ''' Previous month's payroll figures for one employee. BasicSalary is in the employee's
        ''' currency and is multiplied by the exchange rate where it is used.
        ''' </summary>
        Class MonthlyPayrollView
            Public Property EmployeeNumber As String
            Public Property BasicSalary As Decimal
            Public Property MonthPayrollDays As Integer
        End Class

#Region "LoadReport"
        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Report definition bytes for EOMVacationCost, fetched through GetReprot.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return GetReprot(ReportEnum.EOMVacationCost)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property
#End Region

#Region "Options"

        ''' <summary>
        ''' Hands the rows to a cross-tab by three admin levels, employee, start date and basic
        ''' salary, with one measure column keyed by the Amount level-3 code. The date format, the
        ''' currency format and the HideSalaries option are passed along.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod


            Dim DateFormat = Helper.GetStringFormatExpression(Helper.StringFormatEnum.DateFormat, Nothing)
            ' Built with CurrenyFormat here, while each row carries a CurrenyFormatCustome string
            ' built in GetEOMVacationCostDS.
            Dim StringFormat = Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, MasterCurrency.CurrencyDecimals.ToString)

            Dim MeasureFields As New List(Of String())
            ' The array holds the field name, the Amount level-3 code twice, and the currency
            ' format.
            MeasureFields.Add(New String() {"Amount", CInt(MonthlyPayrollVacationReportLevel3Type.Amount).ToString, CInt(MonthlyPayrollVacationReportLevel3Type.Amount).ToString(), StringFormat})


            Return New ThreeLevelAndEmployeeAndStartDateAndBasicSalaryCrossTab(MeasureFields, True, StringFormat, DateFormat _
                                                                               , Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.HideSalaries))
        End Function

        Public Overrides Sub RegisterDateOptions()
            ' Pay month is the only date filter; it is enabled and accepts dates outside the
            ' period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth _
                                                                                              , Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))

        End Sub

        Public Overrides Sub RegisterGroupingOptions()

            ' The flags are combined with a bitwise Or, so all three admin-unit levels and the
            ' employee are offered as groupings.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()

            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, AnonymousTypes.DropDownTreeDS)(MultiSelectionArrays.AdminUnits))
            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, AnonymousTypes.DropDownTreeDS)(MultiSelectionArrays.Employees))
            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, EmployeeType)(MultiSelectionArrays.EmployeeTypes))


            ' Offers only accrued vacation types, the same rule GetEOMVacationCostDS applies. It
            ' shows alternate names when DisplayAlternateNames is set and uses VacationTypeCode as
            ' the String value that VacationTypesArray is matched against.
            FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, VacationType) _
                                                    (MultiSelectionArrays.VacationTypes, Nothing, ST.GetVacationTypes(ClusterCode, PropertyCode).Where(Function(x) x.Accrued).ToList, If(DisplayAlternateNames, "VacationTypeNameAlternate", "VacationTypeName"), "VacationTypeCode", GetType(String)))

        End Sub

        Public Overrides Sub RegisterOptions()
            ' HideSalaries, ShowTotalVacationBalances and ShowReconciliationAmount are read back
            ' by HideSalaries, ValidFilters and GetEOMVacationCostDS; HijriDates is only
            ' registered here.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideSalaries)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowTotalVacationBalances)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowReconciliationAmount)
        End Sub

        Public Overrides Sub RegisterOtherOptions()

            Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            ' Registers the VacationViewOption radio list; Helper.GetVacationView reads a
            ' VacationViewOption from the same filter object.
            Helper.AddOtherOptionsToFilterCriteiraObj(Of VacationViewOption)(FilterCriteiraObj, OtherOptionsEnum.OtherRadioButtonList)

            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Rows can be sorted by employee number or by employee name only.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

#End Region


#Region "Report Labels"

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get

                ' The main title carries the pay month as its detail part.
                Return GetReportMainTitle(ReportEnum.EOMVacationCost, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' Subtitle 1 names the selected employee types, and subtitle 2 names the document
                ' status.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                Return GetSubTitle(SubTitle2Enum.DocumentStatus)
            End Get
        End Property

    
#End Region
    End Class

End Namespace
