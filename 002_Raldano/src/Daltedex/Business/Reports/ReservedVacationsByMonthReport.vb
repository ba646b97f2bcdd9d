' Builds a payroll report that shows, for each employee and each accrued vacation type, the
' vacation days taken in each month of the pay year, plus the start balance, days taken, days
' added, end balance and reserved amount up to the selected pay month. getDatasource checks the
' filters and fills two shared fields (the vacation-type selection flag and the month names for
' the pay year). It then calls GetReservedVacationsByMonthDS, which joins per-employee vacation
' balances, entitlements, profile off-days and exchange rates into flat rows. The rows go to a
' three-level-and-employee cross tab that totals the Amount column.
Imports Raldano.Core
Imports Raldano.Daltedex.Resources
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes

Namespace Daltedex.Business.Reports
    Partial Public Class ReservedVacationsByMonthReport
        Inherits DaltedexReportBase
#Region "Local Types"
        ''' <summary>
        ''' Holds one employee's balances for one vacation type in one pay month. It is looked up by
        ''' a key of the form employee_paymonth_vacationtype.
        ''' </summary>
        Public Class MonthlyPayrollVacationView
            Public Property Key As String
            Public Property StartBalance As Decimal
            Public Property Added As Decimal
            Public Property Taken As Decimal
            Public Property EndBalance As Decimal
        End Class
        ''' <summary>
        ''' Holds one employee's entitlement in days for one vacation type. It is looked up by a key
        ''' of the form employee_vacationtype.
        ''' </summary>
        Public Class EmployeeVacationEntitlementView
            Public Property Key As String
            Public Property EntitlementDays As Decimal
        End Class
        ''' <summary>
        ''' Holds per-employee profile data, keyed by employee number. Only OffdayPerMonth is read
        ''' when building the report rows.
        ''' </summary>
        Public Class EmployeeProfileView
            Public Property Key As String
            Public Property OffdayPerMonth As Integer
            Public Property StartDate As Date
        End Class
        ''' <summary>
        ''' CStr on these members gives their numeric values, "0" to "5" in declared order. Those
        ''' strings become the record-type codes of the row groups in the report.
        ''' </summary>
        Public Enum MonthlyPayrollVacationReportLevel2Type
            StartBalance
            TakenByMonth
            Taken
            Added
            EndBalance
            Reserved
        End Enum
#End Region
#Region "Overriding properties"
        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property
        Public Overrides ReadOnly Property GetStyle() As ReportStyle
            Get
                Return ReportStyle.MSChartMultiSerie
            End Get
        End Property
        ''' <summary>
        ''' Order matters: both fields are set here before GetReservedVacationsByMonthDS reads them.
        ''' Calling that function without this setup would leave the month list Nothing. Invalid
        ''' filters throw instead of returning an empty list.
        ''' </summary>
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            If ValidFilters = False Then
                Throw New ReportException
            Else
                Dim DS As New List(Of System.Collections.IEnumerable)
                Me.ConsiderVacationTypesArray = Me(MultiSelectionArrays.VacationTypes)
                ' For a pay month written as month/year, element 1 of the split is the year, so
                ' the month names cover that pay year.
                Me.MonthNamesDS = Me.PayrollMonthNames(PayMonth.Split("/"c)(1))
                DS.Add(Me.GetReservedVacationsByMonthDS)
                Return DS
            End If
        End Function
        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' A report needs a cluster, a property, a session, and a pay month that
                ' CheckPayMonth accepts. If any one is missing, the filters are invalid.
                If String.IsNullOrEmpty(ClusterCode) OrElse
                   String.IsNullOrEmpty(PropertyCode) OrElse
                   (String.IsNullOrEmpty(SessionID)) OrElse
                   Not CheckPayMonth(PayMonth) Then
                    Return False
                Else
                    Return True
                End If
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
            Return Global.Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.ReservedVacationsByMonth)
        End Function
        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Dim Aggregation As New List(Of String())
            ' Only the Amount field is aggregated, with the default number format. Every row,
            ' whatever its record type, carries its value in Amount.
            Aggregation.Add({"Amount", 1.ToString, 1.ToString, Helper.GetStringFormatExpression(Helper.StringFormatEnum.NumberFormat, Nothing)})
            Return New ThreeLevelAndEmployeeCrossTab(Aggregation, True)
        End Function

#End Region
#Region "Main functions"
        Public Overrides Sub RegisterDateOptions()
            ' Offers a single pay-month date option that is enabled and may fall outside the
            ' current period.
            Me.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub
        Public Overrides Sub RegisterGroupingOptions()
            ' The grouping flags are combined with Or, so all three admin-unit levels and Employee
            ' can be chosen.
            Me.RegisterGroupOptions(Me.FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub
        Public Overrides Sub RegisterMultiSelectionOptions()
            Me.FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, DropDownTreeDS)(MultiSelectionArrays.AdminUnits))
            Me.FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, DropDownTreeDS)(MultiSelectionArrays.Employees))
            Me.FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, EmployeeType)(MultiSelectionArrays.EmployeeTypes))
            ' Only accrued vacation types are offered, the same filter
            ' GetReservedVacationsByMonthDS applies. The display column switches to the alternate
            ' name when DisplayAlternateNames is set.
            Me.FilterCriteiraObj.MultiSelectionList.Add(New DataSourceSelection(Of MultiSelectionArrays, VacationType)(MultiSelectionArrays.VacationTypes, Nothing, Me.ST.GetVacationTypes(ClusterCode, PropertyCode).Where(Function(x) x.Accrued).ToList, If(Me.DisplayAlternateNames, "VacationTypeNameAlternate", "VacationTypeName"), "VacationTypeCode", GetType(String)))
        End Sub
        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.PageBreak)
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub
        Public Overrides Sub RegisterOtherOptions()
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(Me.FilterCriteiraObj, OtherOptionsEnum.ReportView)
            Me.AddEmployeeStatusOption()
        End Sub
        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(Me.FilterCriteiraObj)
        End Sub
        Public Overrides Sub RegisterSortGroupOptions()
            Helper.RegisterDefaultSortGroupOptions(Me.FilterCriteiraObj)
        End Sub
        Public Overrides Sub RegisterSortingOptions()
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub
        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                Return GetReportMainTitle(ReportEnum.ReservedVacationsByMonth, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property
        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property
#End Region
#Region "User fields and properties"
        ''' <summary>
        ''' Set in getDatasource from the vacation-type selection. When True, only the selected
        ''' vacation types are reported.
        ''' </summary>
        Dim ConsiderVacationTypesArray As Boolean
        ''' <summary>
        ''' Month names of the selected pay year. Each entry yields one taken-by-month detail row
        ''' per employee and vacation type.
        ''' </summary>
        Dim MonthNamesDS As List(Of PayrollMonthNameView)
#End Region
#Region "DataSource functions"
        ''' <summary>
        ''' Produces the flat row list for the cross tab. For each employee and each eligible
        ''' vacation type, it emits one detail row per month in MonthNamesDS, then five summary
        ''' rows. With 12 months, that is 17 rows per employee per type.
        ''' </summary>
        Private Function GetReservedVacationsByMonthDS() As List(Of ReservedVacationsByMonthView)
            Dim ReservedVacationsByMonthDS As List(Of ReservedVacationsByMonthView)
            Dim RC As ReservedVacationsByMonthView = Nothing
            Dim StartDate As String = String.Format("01/{0}", PayMonth.Substring(3, 4))
            ' Called before the exchange rates are read, since that call is passed
            ' ConsideredPayrollMonths.
            Me.CreatePayMonthList(PeriodEnum.ByPayMonth)
            Dim VocationEntitlementDS As Dictionary(Of String, EmployeeVacationEntitlementView)
            Dim OffDayPerMonthData As Dictionary(Of String, EmployeeProfileView)
            Dim EOMVacationCost As List(Of EOMVacationCostView)
            Dim ExchRates As List(Of ExchangeRateView)

            Dim DecimalFormat As String
            Dim Decimals As Integer
            Dim MonthDaysMode As String

            Dim StartBalanceLabel As String
            Dim TakenByMonthLabel As String
            Dim TakenLabel As String
            Dim AddedLabel As String
            Dim EndBalanceLabel As String
            Dim ReservedLabel As String

            ' These codes place each row under a first-level and second-level record type in the
            ' cross tab.
            Dim StartBalanceLevel2 As String = CStr(MonthlyPayrollVacationReportLevel2Type.StartBalance)
            Dim TakenByMonthLevel1 As String = CStr(MonthlyPayrollVacationReportLevel2Type.TakenByMonth)
            Dim TakenLevel1 As String = CStr(MonthlyPayrollVacationReportLevel2Type.Taken)
            Dim AddedLevel1 As String = CStr(MonthlyPayrollVacationReportLevel2Type.Added)
            Dim EndBalnceLevel1 As String = CStr(MonthlyPayrollVacationReportLevel2Type.EndBalance)
            Dim ReservedLevel1 As String = CStr(MonthlyPayrollVacationReportLevel2Type.Reserved)

            StartBalanceLabel = Lexicon.GetLexiconText("StartBalance")
            TakenByMonthLabel = Lexicon.GetLexiconText("Taken")
            TakenLabel = Lexicon.GetLexiconText("Taken")
            AddedLabel = Lexicon.GetLexiconText("Added")
            EndBalanceLabel = Lexicon.GetLexiconText("EndBalance")
            ReservedLabel = Lexicon.GetLexiconText("Reserved")

            ReservedVacationsByMonthDS = New List(Of ReservedVacationsByMonthView)
            MonthDaysMode = ST.GetMainSetup(ClusterCode, PropertyCode).MonthDaysMode.MonthDaysModeCode

            ' When no vacation types are selected, every accrued type is included. Otherwise only
            ' accrued types whose code is in VacationTypesArray are kept.
            Dim VacationTypes = ST.GetVacationTypes(ClusterCode, PropertyCode).Where(Function(V) V.Accrued AndAlso (Not ConsiderVacationTypesArray OrElse (ConsiderVacationTypesArray AndAlso VacationTypesArray.Contains(V.VacationTypeCode)))).ToList
            EOMVacationCost = New List(Of EOMVacationCostView)
            Dim MonthlyPayrollVacationDS As Dictionary(Of String, MonthlyPayrollVacationView) = GetMonthlyPayrollVacationDS()
            VocationEntitlementDS = GetEmployeeVacationEntitlementsDS()
            OffDayPerMonthData = GetEmployeeProfileDS()
            ' One exchange-rate entry per cluster, property and currency. It is used below to
            ' scale each employee's basic salary.
            ExchRates = Helper.GetConvertedExchangeRates(PR, DataContext, ClusterCode, PropertyCode, MasterCurrency.CurrencyCode, ConsideredPayrollMonths)

            Dim EmployeeListByAdminUnit As List(Of MonthlyPayrollEmployeeView) = MonthlyPayRollInThreeLevelAdminUnitsDependOnProfile
            DecimalFormat = Helper.GetStringFormatExpression(Helper.StringFormatEnum.NumberFormat, MasterCurrency.CurrencyDecimals.ToString)
            Decimals = MasterCurrency.CurrencyDecimals
            For Each EmployeeInfo In EmployeeListByAdminUnit
                ' The rate is matched on cluster, property and currency together. SingleOrDefault
                ' expects at most one match per combination.
                Dim ExchRate As Double = ExchRates.Where(Function(c) c.ClusterCode = EmployeeInfo.ClusterCode And c.PropertyCode = EmployeeInfo.PropertyCode And c.CurrencyCode = EmployeeInfo.CurrencyCode).SingleOrDefault.MExchangeRate
                ' The Dictionary indexer throws KeyNotFoundException when the employee is missing
                ' from the profile data. So every listed employee needs a profile entry for the
                ' same cluster and property.
                Dim OffDayPerMonth As Integer = OffDayPerMonthData(EmployeeInfo.EmployeeNumber).OffdayPerMonth
                ' RC is the template row for this employee. It carries identity, unit hierarchy
                ' and the converted salary, and is cloned for every vacation type and record type
                ' below.
                RC = New ReservedVacationsByMonthView With {.ClusterCode = EmployeeInfo.ClusterCode, .PropertyCode = EmployeeInfo.PropertyCode, .EmployeeNumber = EmployeeInfo.EmployeeNumber,
                .EmployeeName = EmployeeInfo.EmployeeName, .UnitCode = EmployeeInfo.UnitCode, .UnitName = EmployeeInfo.UnitName, .RecordOrder = EmployeeInfo.RecordOrder,
                .Level1UnitCode = EmployeeInfo.Level1UnitCode, .Level1UnitName = EmployeeInfo.Level1UnitName, .Level1RecordOrder = EmployeeInfo.Level1RecordOrder,
                .Level2UnitCode = EmployeeInfo.Level2UnitCode, .Level2UnitName = EmployeeInfo.Level2UnitName, .Level2RecordOrder = EmployeeInfo.Level2RecordOrder,
                .Level3UnitCode = EmployeeInfo.Level3UnitCode, .Level3UnitName = EmployeeInfo.Level3UnitName, .Level3RecordOrder = EmployeeInfo.Level3RecordOrder,
                .CurrentBasicSalary = EmployeeInfo.BasicSalary * ExchRate}
                For Each VT In VacationTypes
                    Dim VacationEntitlement As EmployeeVacationEntitlementView = Nothing
                    ' A Decimal holds the entitlement, so a fractional EntitlementDays is kept
                    ' as is. It stays 0
                    ' when the employee has no entitlement for this type.
                    Dim TotalVacationDays As Decimal = 0
                    If VocationEntitlementDS.TryGetValue(String.Format("{0}_{1}", EmployeeInfo.EmployeeNumber, VT.VacationTypeCode), VacationEntitlement) Then
                        TotalVacationDays = VacationEntitlement.EntitlementDays
                    End If
                    ' The daily value of one vacation day for this type. It is computed from the
                    ' type's cost mode, the month-days mode of the setup, the employee's off days,
                    ' payroll days, entitlement and converted salary, and rounded to the currency
                    ' decimals.
                    Dim VacationDayRate As Decimal = GetEmployeeVacationDayRate(VT.CostModeCode, MonthDaysMode, OffDayPerMonth, EmployeeInfo.MonthPayrollDays, TotalVacationDays, Decimals, EmployeeInfo.BasicSalary * ExchRate)
                    With RC
                        .VacationTypeCode = VT.VacationTypeCode
                        .VacationTypeName = If(Not Me.DisplayAlternateNames, VT.VacationTypeName, VT.VacationTypeNameAlternate)
                    End With
                    ' Each record type gets its own clone, so the amounts added up below never
                    ' share one object.
                    Dim StartBalanceMonthly As ReservedVacationsByMonthView = RC.Clone
                    ' This clone is never added itself. It only serves as the template for the
                    ' per-month detail rows, which get their level-2 code and name from each
                    ' month.
                    Dim TakenByMonthMonthly As ReservedVacationsByMonthView = RC.Clone
                    Dim RetiredMonthly As ReservedVacationsByMonthView = RC.Clone
                    Dim AddedMonthly As ReservedVacationsByMonthView = RC.Clone
                    Dim TotalTakenMonthly As ReservedVacationsByMonthView = RC.Clone
                    Dim ReservedMonthly As ReservedVacationsByMonthView = RC.Clone
                    StartBalanceMonthly.RecordTypeLevel1Code = StartBalanceLevel2 : StartBalanceMonthly.RecordTypeLevel2Code = StartBalanceLevel2 : StartBalanceMonthly.RecordTypeLevel2Name = StartBalanceLabel
                    TakenByMonthMonthly.RecordTypeLevel1Code = TakenByMonthLevel1 : TakenByMonthMonthly.RecordTypeLevel1Name = TakenByMonthLabel
                    RetiredMonthly.RecordTypeLevel1Code = TakenLevel1 : RetiredMonthly.RecordTypeLevel2Code = TakenLevel1 : RetiredMonthly.RecordTypeLevel2Name = TakenLabel
                    AddedMonthly.RecordTypeLevel1Code = AddedLevel1 : AddedMonthly.RecordTypeLevel2Code = AddedLevel1 : AddedMonthly.RecordTypeLevel2Name = AddedLabel
                    TotalTakenMonthly.RecordTypeLevel1Code = EndBalnceLevel1 : TotalTakenMonthly.RecordTypeLevel2Code = EndBalnceLevel1 : TotalTakenMonthly.RecordTypeLevel2Name = EndBalanceLabel
                    ReservedMonthly.RecordTypeLevel1Code = ReservedLevel1 : ReservedMonthly.RecordTypeLevel2Code = ReservedLevel1 : ReservedMonthly.RecordTypeLevel2Name = ReservedLabel
                    ' Only months up to and including the selected pay month are read, by
                    ' comparing the month part (element 0) of both pay months. For example, with
                    ' month 07 selected, months 01 through 07 are read and later months keep a
                    ' default Amount on their detail rows.
                    For Each M In MonthNamesDS
                        Dim TakenByMonthDetailMonthly As ReservedVacationsByMonthView = TakenByMonthMonthly.Clone
                        With TakenByMonthDetailMonthly
                            .RecordTypeLevel2Code = M.MonthNumber
                            .RecordTypeLevel2Name = M.MonthName
                        End With
                        Dim PayrollVacationRecord As MonthlyPayrollVacationView = Nothing
                        If CInt(M.PayMonth.Split("/"c)(0)) <= CInt(PayMonth.Split("/"c)(0)) AndAlso MonthlyPayrollVacationDS.TryGetValue(String.Format("{0}_{1}_{2}", EmployeeInfo.EmployeeNumber, M.PayMonth, VT.VacationTypeCode), PayrollVacationRecord) Then
                            ' The start balance comes only from the record of month "01". If that
                            ' month has no record, the start balance keeps its default.
                            If M.MonthNumber = "01" Then StartBalanceMonthly.Amount = PayrollVacationRecord.StartBalance
                            If CInt(M.PayMonth.Split("/"c)(0)) <= CInt(PayMonth.Split("/"c)(0)) Then
                                ' Taken and Added sum over every read month. For example, 2 days
                                ' taken in month 03 and 1.5 in month 05 give a Taken total of 3.5.
                                RetiredMonthly.Amount += PayrollVacationRecord.Taken
                                AddedMonthly.Amount += PayrollVacationRecord.Added
                                ' End balance and reserved amount come only from the selected
                                ' month's record. For example, an end balance of 12.5 days at a
                                ' day rate of 40 reserves 500.
                                If CInt(M.PayMonth.Split("/"c)(0)) = CInt(PayMonth.Split("/"c)(0)) Then
                                    TotalTakenMonthly.Amount += PayrollVacationRecord.EndBalance
                                    ReservedMonthly.Amount += (PayrollVacationRecord.EndBalance * VacationDayRate)
                                End If
                            Else
                                RetiredMonthly.Amount = 0 : AddedMonthly.Amount = 0 : TotalTakenMonthly.Amount = 0 : ReservedMonthly.Amount = 0
                            End If
                            ' The detail row shows only this month's taken days, not a running
                            ' total.
                            TakenByMonthDetailMonthly.Amount = PayrollVacationRecord.Taken
                        End If
                        ' A detail row is added for every month, even with no balance record, so
                        ' each month column exists in the cross tab.
                        ReservedVacationsByMonthDS.Add(TakenByMonthDetailMonthly)
                    Next
                    ' The five summary rows are added after the month rows, once per employee and
                    ' vacation type.
                    ReservedVacationsByMonthDS.Add(StartBalanceMonthly)
                    ReservedVacationsByMonthDS.Add(RetiredMonthly)
                    ReservedVacationsByMonthDS.Add(AddedMonthly)
                    ReservedVacationsByMonthDS.Add(TotalTakenMonthly)
                    ReservedVacationsByMonthDS.Add(ReservedMonthly)
                Next
            Next
            Return ReservedVacationsByMonthDS
        End Function
        Public Function GetEmployeeProfileDS() As Dictionary(Of String, EmployeeProfileView)
            ' Employees come from the selected cluster and property only. A missing
            ' OffDaysPerMonth becomes 0.
            Dim EmployeeProfileDS As IQueryable(Of EmployeeProfileView) = From E In Me.HR.GetEmployees(ClusterCode, PropertyCode, True) Where (E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode) Select New EmployeeProfileView With {.Key = E.EmployeeNumber, .OffdayPerMonth = If(E.OffDaysPerMonth.HasValue, E.OffDaysPerMonth.Value, 0), .StartDate = E.StartDate}
            ' ToDictionary throws ArgumentException if two employees share an employee number. So
            ' the key must be unique within the query.
            Return EmployeeProfileDS.ToDictionary(Of String)(Function(x) x.Key)
        End Function
#End Region
    End Class
End Namespace
