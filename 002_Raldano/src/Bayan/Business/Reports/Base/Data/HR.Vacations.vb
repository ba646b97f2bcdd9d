Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports

Partial Public MustInherit Class BayanReportBase

    ''' <summary>
    ''' The property's vacation types (only the selected ones where the user chose some); the vacation
    ''' entitlements offer the same list as VacationTypeCodes.
    ''' </summary>
    Protected Function SelectedVacationTypes() As List(Of Entities.VacationType)
        Dim Selected = If(SelectionConsidered(MultiSelectionArrays.VacationTypes) OrElse SelectionConsidered(MultiSelectionArrays.VacationTypeCodes), VacationTypesArray, New List(Of String))
        Return DataContext.Set(Of Entities.VacationType)().Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode).ToList().
            Where(Function(V) Selected.Count = 0 OrElse Selected.Contains(V.VacationTypeCode)).OrderBy(Function(V) V.VacationTypeCode).ToList()
    End Function

    ''' <summary>The name of a vacation type as the report shows names.</summary>
    Protected Function VacationTypeName(V As Entities.VacationType) As String
        Return If(V Is Nothing, Nothing, If(DisplayAlternateNames, V.VacationTypeNameAlternate, V.VacationTypeName))
    End Function

    ''' <summary>The pay month vacation lines (open, added, taken, close balance) of the given months for the filter's employees and vacation types.</summary>
    Protected Function MonthlyPayrollVacations(Months As List(Of String), Types As List(Of Entities.VacationType)) As List(Of Entities.MonthlyPayrollVacation)
        Dim Codes = Types.Select(Function(V) V.VacationTypeCode).ToList()
        Dim Numbers = GetFilterView().Select(Function(F) F.EmployeeNumber).Distinct().ToList()
        Return DataContext.Set(Of Entities.MonthlyPayrollVacation)().
            Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode And Months.Contains(V.PayMonth) And Codes.Contains(V.VacationTypeCode) And Numbers.Contains(V.EmployeeNumber)).
            ToList().OrderBy(Function(V) V.EmployeeNumber).ThenBy(Function(V) V.VacationTypeCode).ToList()
    End Function

End Class

Partial Public Class EOMAccruedVacationBalancesReport

    ''' <summary>
    ''' The month-end balances of the accrued vacation types: per payroll of the considered months
    ''' and accrued type, the close balance of the month's vacation line.
    ''' </summary>
    Private Function GetEOMAccruedVacationBalancesDS() As List(Of EOMAccruedVacationBalancesView)
        If ConsideredPayrollMonths.Count = 0 Then CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim Types = SelectedVacationTypes().Where(Function(V) V.Accrued).ToList()
        Dim Lines = MonthlyPayrollVacations(ConsideredPayrollMonths, Types)
        Dim Rows As New List(Of EOMAccruedVacationBalancesView)
        For Each P In MonthlyPayRollInThreeLevelAdminUnits
            Dim Payroll = P
            For Each L In Lines.Where(Function(X) X.EmployeeNumber = Payroll.EmployeeNumber And X.PayMonth = Payroll.PayMonth)
                Dim Line = L
                Dim Row = CopyEmployeeView(Of EOMAccruedVacationBalancesView)(P)
                Row.PayMonth = P.PayMonth
                Row.VacationTypeCode = L.VacationTypeCode
                Row.VacationTypeName = VacationTypeName(Types.First(Function(V) V.VacationTypeCode = Line.VacationTypeCode))
                Row.RecordTypeCode = L.VacationTypeCode
                Row.RecordTypeName = Row.VacationTypeName
                Row.CloseBalance = If(L.CloseBalance, 0)
                Rows.Add(Row)
            Next
        Next
        Return Rows
    End Function

End Class

Partial Public Class MonthlyAccruedVacationsReport

    ''' <summary>
    ''' The accrued vacations of the considered months per employee and accrued type: open balance,
    ''' days added, taken, close balance, the days consumed (taken and paid) and the month's
    ''' vacation amount.
    ''' </summary>
    Private Function GetMonthlyAccruedVacationsDS() As List(Of MonthlyAccruedVacationView)
        If ConsideredPayrollMonths.Count = 0 Then CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim Types = SelectedVacationTypes().Where(Function(V) V.Accrued).ToList()
        Dim Lines = MonthlyPayrollVacations(ConsideredPayrollMonths, Types)
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Rows As New List(Of MonthlyAccruedVacationView)
        For Each G In Lines.GroupBy(Function(L) New With {Key L.EmployeeNumber, Key L.VacationTypeCode})
            Dim Key = G.Key
            Dim E = Employees.FirstOrDefault(Function(X) X.EmployeeNumber = Key.EmployeeNumber)
            If E Is Nothing Then Continue For
            Dim Ordered = G.OrderBy(Function(L) L.PayMonth).ToList()
            Dim Row = NewEmployeeRow(Of MonthlyAccruedVacationView)(E)
            Row.VacationTypeCode = Key.VacationTypeCode
            Row.VacationTypeName = VacationTypeName(Types.First(Function(V) V.VacationTypeCode = Key.VacationTypeCode))
            Row.RecordTypeCode = Key.VacationTypeCode
            Row.RecordTypeName = Row.VacationTypeName
            Row.OpenBalance = If(Ordered.First().OpenBalance, 0)
            Row.Added = Ordered.Sum(Function(L) If(L.Added, 0))
            Row.Taken = Ordered.Sum(Function(L) If(L.Taken, 0))
            Row.Consumed = Row.Taken + Ordered.Sum(Function(L) If(L.Paid, 0))
            Row.CloseBalance = If(Ordered.Last().CloseBalance, 0)
            Row.VacationAmount = Ordered.Sum(Function(L) If(L.Amount, 0))
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public Class OverEntitlementVacationBalancesReport

    ''' <summary>
    ''' The employees of the filter whose current balance of the chosen accrued vacation type is above the
    ''' type's yearly entitlement (the employee's own, else the type's default days); ExtraDays is
    ''' the balance over it.
    ''' </summary>
    Private Function GetOverEntitlementVacationBalancesDS() As List(Of OverEntitlementVacationBalanceView)
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Types = SelectedVacationTypes().Where(Function(V) V.Accrued And V.VacationTypeCode = VacationTypeCode).ToList()
        Dim Codes = Types.Select(Function(V) V.VacationTypeCode).ToList()
        Dim Balances = DataContext.Set(Of Entities.EmployeeVacationBalance)().
            Where(Function(B) B.ClusterCode = ClusterCode And B.PropertyCode = PropertyCode And Numbers.Contains(B.EmployeeNumber) And Codes.Contains(B.VacationTypeCode)).ToList()
        Dim Entitlements = DataContext.Set(Of Entities.EmployeeVacationEntitlement)().
            Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode And Numbers.Contains(V.EmployeeNumber)).ToList()
        Dim Rows As New List(Of OverEntitlementVacationBalanceView)
        For Each B In Balances.OrderBy(Function(X) X.EmployeeNumber)
            Dim Balance = B
            Dim Own = Entitlements.FirstOrDefault(Function(V) V.EmployeeNumber = Balance.EmployeeNumber And V.VacationTypeCode = Balance.VacationTypeCode)
            Dim Days = If(Own Is Nothing, If(Types.First(Function(V) V.VacationTypeCode = Balance.VacationTypeCode).DefaultAnnualDays, 0D), Own.EntitlementDays)
            If B.CurrentBalance <= Days Then Continue For
            Dim Row = NewEmployeeRow(Of OverEntitlementVacationBalanceView)(Employees.First(Function(E) E.EmployeeNumber = Balance.EmployeeNumber))
            Row.CurrentBalance = B.CurrentBalance
            Row.EntitlementDays = Days
            Row.ExtraDays = B.CurrentBalance - Days
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public Class EmployeeVacationEntitlementsReport

    ''' <summary>The yearly vacation entitlements of the filter's employees, per vacation type.</summary>
    Private Function GetEmployeeVacationEntitlementsDS() As List(Of ReportViews.EmployeeVacationEntitlementView)
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Types = SelectedVacationTypes()
        Dim Codes = Types.Select(Function(V) V.VacationTypeCode).ToList()
        Dim Entitlements = DataContext.Set(Of Entities.EmployeeVacationEntitlement)().
            Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode And Numbers.Contains(V.EmployeeNumber) And Codes.Contains(V.VacationTypeCode)).ToList()
        Dim Rows As New List(Of ReportViews.EmployeeVacationEntitlementView)
        For Each V In Entitlements.OrderBy(Function(X) X.EmployeeNumber).ThenBy(Function(X) X.VacationTypeCode)
            Dim Entitlement = V
            Dim Row = NewEmployeeRow(Of ReportViews.EmployeeVacationEntitlementView)(Employees.First(Function(E) E.EmployeeNumber = Entitlement.EmployeeNumber))
            Row.VacationTypeCode = V.VacationTypeCode
            Row.VacationTypeName = VacationTypeName(Types.First(Function(T) T.VacationTypeCode = Entitlement.VacationTypeCode))
            Row.EntitlementDays = V.EntitlementDays
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public Class VacationConsumptionSummaryReport

    ''' <summary>
    ''' The vacation consumption of the considered months per employee and vacation type, in three
    ''' records: the yearly entitlement, the days taken, and what was paid through the allowances
    ''' (the selected ones where chosen) that pay the type.
    ''' </summary>
    Private Function GetVacationConsumptionSummaryDS() As List(Of ReservedVacationsByMonthView)
        If ConsideredPayrollMonths.Count = 0 Then CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim Taken = GetMonthlyPayrollVacationDS()
        Dim Entitlements = GetEmployeeVacationEntitlementsDS()
        Dim Types = SelectedVacationTypes()
        Dim Months = ConsideredPayrollMonths
        Dim SelectedAllowances = If(ConsiderAllowancesArray, Helper.GetAllowancesArray(DataContext, ClusterCode, PropertyCode, SessionID), New List(Of String))
        Dim Allowances = DataContext.Set(Of Entities.MonthlyPayrollAllowance)().
            Where(Function(A) A.ClusterCode = ClusterCode And A.PropertyCode = PropertyCode And Months.Contains(A.PayMonth)).ToList()
        Dim Rows As New List(Of ReservedVacationsByMonthView)
        For Each E In MonthlyPayRollInThreeLevelAdminUnits.GroupBy(Function(P) P.EmployeeNumber).Select(Function(G) G.First())
            Dim Employee = E
            For Each V In Types
                Dim VacationType = V
                Dim Entitlement As VacationConsumptionSummaryReport.EmployeeVacationEntitlementView = Nothing
                Entitlements.TryGetValue(E.EmployeeNumber & "_" & V.VacationTypeCode, Entitlement)
                Dim Paid = If(String.IsNullOrEmpty(V.PaymentAllowanceCode) OrElse (SelectedAllowances.Count > 0 AndAlso Not SelectedAllowances.Contains(V.PaymentAllowanceCode)), 0D,
                              Allowances.Where(Function(A) A.EmployeeNumber = Employee.EmployeeNumber And A.AllowanceCode = VacationType.PaymentAllowanceCode).Sum(Function(A) If(A.TotalAmount, 0)))
                Dim Amounts As New Dictionary(Of VacationConsumptionSummaryEnum, Decimal) From {
                    {VacationConsumptionSummaryEnum.Entitlement, If(Entitlement Is Nothing, 0D, Entitlement.EntitlementDays)},
                    {VacationConsumptionSummaryEnum.Taken, Taken.Where(Function(T) T.Key = Employee.EmployeeNumber And T.VacationTypeCode = VacationType.VacationTypeCode).Sum(Function(T) CDec(T.Taken))},
                    {VacationConsumptionSummaryEnum.Paid, Paid}}
                If Amounts.Values.All(Function(A) A = 0) Then Continue For
                For Each Amount In Amounts
                    Dim Row = CopyEmployeeView(Of ReservedVacationsByMonthView)(E)
                    Row.VacationTypeCode = V.VacationTypeCode
                    Row.VacationTypeName = VacationTypeName(V)
                    Row.RecordTypeLevel1Code = V.VacationTypeCode
                    Row.RecordTypeLevel1Name = Row.VacationTypeName
                    Row.RecordTypeLevel2Code = CInt(Amount.Key).ToString()
                    Row.RecordTypeLevel2Name = Amount.Key.ToString()
                    Row.Amount = Amount.Value
                    Rows.Add(Row)
                Next
            Next
        Next
        Return Rows
    End Function

End Class

Partial Public Class VacationSheetReport

    ''' <summary>
    ''' The vacation sheet of the period: one row per day of each approved (debit) vacation of the
    ''' filter's employees of the selected vacation types, with the type's symbol.
    ''' </summary>
    Private Function GetVacationSheetDS() As List(Of VacationSheetView)
        Dim FirstDay = If(FromDate, Date.Today).Date
        Dim LastDay = If(ToDate, FirstDay).Date
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Types = SelectedVacationTypes()
        Dim Codes = Types.Select(Function(V) V.VacationTypeCode).ToList()
        Dim Vacations = DataContext.Set(Of Entities.EmployeeVacation)().
            Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode And Not V.Credit And Numbers.Contains(V.EmployeeNumber) And Codes.Contains(V.VacationTypeCode) And V.StartDate <= LastDay).ToList().
            Where(Function(V) V.EndDate.GetValueOrDefault(V.StartDate) >= FirstDay).ToList()
        Dim Rows As New List(Of VacationSheetView)
        For Each V In Vacations.OrderBy(Function(X) X.EmployeeNumber).ThenBy(Function(X) X.StartDate)
            Dim Vacation = V
            Dim VacationType = Types.First(Function(T) T.VacationTypeCode = Vacation.VacationTypeCode)
            Dim Day = If(V.StartDate.Date < FirstDay, FirstDay, V.StartDate.Date)
            Dim EndDay = V.EndDate.GetValueOrDefault(V.StartDate).Date
            While Day <= EndDay AndAlso Day <= LastDay
                Dim Row = NewEmployeeRow(Of VacationSheetView)(Employees.First(Function(E) E.EmployeeNumber = Vacation.EmployeeNumber))
                Row.EmployeeStatusCode = Row.EmployeeStateCode
                Row.VacationTypeCode = V.VacationTypeCode
                Row.VacationSymbol = VacationType.VacationSymbol
                Row.TKDate = Day
                Row.TKDay = Day.Day.ToString()
                Row.dayname = Day.DayOfWeek.ToString()
                Row.TransactionType = "V"
                Row.AttendanceType = "V"
                Row.Type = 1
                Rows.Add(Row)
                Day = Day.AddDays(1)
            End While
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public Class VacationStatementReport

    ''' <summary>
    ''' The vacation statement of the filter's employees: every vacation transaction (credits add,
    ''' debits take) of the selected types in date order, with the running balance before and after.
    ''' </summary>
    Private Function GetVacationStatementReport() As List(Of VacationStatementView)
        Dim LastDay = If(ToDate, Date.MaxValue)
        Dim FirstDay = If(FromDate, Date.MinValue)
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Types = SelectedVacationTypes()
        Dim Codes = Types.Select(Function(V) V.VacationTypeCode).ToList()
        Dim Vacations = DataContext.Set(Of Entities.EmployeeVacation)().
            Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode And Numbers.Contains(V.EmployeeNumber) And Codes.Contains(V.VacationTypeCode) And V.StartDate <= LastDay).ToList()
        Dim Rows As New List(Of VacationStatementView)
        For Each G In Vacations.GroupBy(Function(V) New With {Key V.EmployeeNumber, Key V.VacationTypeCode})
            Dim Key = G.Key
            Dim E = Employees.First(Function(X) X.EmployeeNumber = Key.EmployeeNumber)
            Dim Balance = 0D
            For Each V In G.OrderBy(Function(X) X.StartDate)
                Dim Before = Balance
                Balance += If(V.Credit, V.VacationDays, -V.VacationDays)
                If V.StartDate < FirstDay Then Continue For
                Rows.Add(New VacationStatementView With {.ClusterCode = V.ClusterCode, .PropertyCode = V.PropertyCode, .EmployeeNumber = V.EmployeeNumber,
                         .EmployeeName = If(DisplayAlternateNames, E.EmployeeFullNameAlternate, E.EmployeeFullName),
                         .VacationTypeCode = V.VacationTypeCode, .VacationTypeName = VacationTypeName(Types.First(Function(T) T.VacationTypeCode = Key.VacationTypeCode)),
                         .StartDate = V.StartDate, .EndDate = V.EndDate, .VacationDays = V.VacationDays, .VacationDescription = V.VacationDescription,
                         .DocumentNumber = V.DocumentNumber, .BalanceBefore = Before, .BalanceAfter = Balance})
            Next
        Next
        Return Rows.OrderBy(Function(R) R.EmployeeNumber).ThenBy(Function(R) R.VacationTypeCode).ThenBy(Function(R) R.StartDate).ToList()
    End Function

End Class

Partial Public Class EOMVacationCostReport

    ''' <summary>The vacation lines of the first considered pay month, for the property's employees.</summary>
    Private ReadOnly Property MonthlyPayrollVacationDS As List(Of Entities.MonthlyPayrollVacation)
        Get
            If _MonthlyPayrollVacationDS Is Nothing Then
                _MonthlyPayrollVacationDS = MonthlyPayrollVacations(New List(Of String) From {ConsideredPayrollMonths.First()}, SelectedVacationTypes())
            End If
            Return _MonthlyPayrollVacationDS
        End Get
    End Property

    ''' <summary>The vacation lines of the pay month before, empty when there is none.</summary>
    Private ReadOnly Property PrevMonthlyPayrollVacationDS As List(Of Entities.MonthlyPayrollVacation)
        Get
            If _PrevMonthlyPayrollVacationDS Is Nothing Then
                _PrevMonthlyPayrollVacationDS = If(PrevPayrollMonth Is Nothing, New List(Of Entities.MonthlyPayrollVacation),
                                                   MonthlyPayrollVacations(New List(Of String) From {PrevPayrollMonth.PayMonth}, SelectedVacationTypes()))
            End If
            Return _PrevMonthlyPayrollVacationDS
        End Get
    End Property

    ''' <summary>The payrolls of the considered months of the employees the filter keeps (the vacation profile applies to each).</summary>
    Private ReadOnly Property MonthlyPayRollInThreeLevelAdminUnitsDependOnProfile As List(Of MonthlyPayrollEmployeeView)
        Get
            Return MonthlyPayRollInThreeLevelAdminUnits
        End Get
    End Property

    ''' <summary>The employees' vacation entitlements, keyed "employee_vacationtype".</summary>
    Private Function GetEmployeeVacationEntitlementsDictionary() As Dictionary(Of String, EmployeeVacationEntitlementView)
        Return DataContext.Set(Of Entities.EmployeeVacationEntitlement)().
            Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode).ToList().
            Select(Function(V) New EmployeeVacationEntitlementView With {.Key = V.EmployeeNumber & "_" & V.VacationTypeCode, .EntitlementDays = V.EntitlementDays}).
            ToDictionary(Function(V) V.Key)
    End Function

    ''' <summary>The employees' vacation profile, keyed by employee number: the start date and the off days a month.</summary>
    Private Function GetEmployeeProfileDictionary() As Dictionary(Of String, EmployeeProfileView)
        Return DataContext.Set(Of Entities.Employee)().Where(Function(E) E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode).ToList().
            Select(Function(E) New EmployeeProfileView With {.Key = E.EmployeeNumber, .StartDate = E.StartDate, .OffdayPerMonth = If(E.OffDaysPerMonth, 0)}).
            ToDictionary(Function(P) P.Key)
    End Function

    ''' <summary>
    ''' A vacation day's rate of the salary, by the type's cost mode ("1" job gross: the month's
    ''' payroll days, or 30 less the off days under month days mode "4"; "2" salary: 30.42 days;
    ''' "3" daily wage: the entitlement days; "4" custom: 30 days), rounded to the currency's
    ''' decimals. A mode that gives no days gives no rate.
    ''' </summary>
    Private Function GetEmployeeVacationDayRate(CostModeCode As String, MonthDaysModeCode As String, OffDayPerMonth As Integer, MonthPayrollDays As Integer, EntitlementDays As Decimal, DecimalPoints As Integer, BasicSalary As Decimal) As Decimal
        Dim MonthDays As Decimal
        Select Case CostModeCode
            Case "1" : MonthDays = If(MonthDaysModeCode = "4", 30 - OffDayPerMonth, MonthPayrollDays)
            Case "2" : MonthDays = 30.42D
            Case "3" : MonthDays = EntitlementDays
            Case "4" : MonthDays = 30
        End Select
        If MonthDays = 0 Then Return 0
        Return Math.Round(BasicSalary / MonthDays, DecimalPoints, MidpointRounding.AwayFromZero)
    End Function

End Class

Partial Public Module Helper

    ''' <summary>
    ''' Per currency of the property's employees, its rate to the master currency in the last of
    ''' the given pay months (the currency's rate over the master currency's).
    ''' </summary>
    Public Function GetConvertedExchangeRates(PR As PR.PR, DataContext As EntityFramework.BayanEntities, ClusterCode As String, PropertyCode As String, MasterCurrencyCode As String, PayMonths As List(Of String)) As List(Of ExchangeRateView)
        Dim Month = PayMonths.Last()
        Dim Master = PR.Base.ExchangeRateOfPayMonth(DataContext, ClusterCode, PropertyCode, Month, MasterCurrencyCode)
        Return DataContext.Set(Of Entities.Employee)().Where(Function(E) E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode).
            Select(Function(E) E.CurrencyCode).Distinct().ToList().
            Select(Function(C) New ExchangeRateView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .CurrencyCode = C, .PayMonth = Month,
                       .MExchangeRate = If(Master = 0, 1.0, CDbl(PR.Base.ExchangeRateOfPayMonth(DataContext, ClusterCode, PropertyCode, Month, C) / Master))}).ToList()
    End Function

End Module

End Namespace
