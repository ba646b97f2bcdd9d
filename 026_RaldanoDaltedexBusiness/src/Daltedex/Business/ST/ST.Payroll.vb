Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.ST

Namespace Daltedex.Business.ST

    Partial Public Class ST

#Region "Payroll Months"

        Public Function GetPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As PayrollMonth Implements IST.GetPayrollMonth
            Return Records(Of PayrollMonth)().FirstOrDefault(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode AndAlso M.PayMonth = PayMonth)
        End Function

        ''' <summary>
        ''' The earliest month not yet posted; Nothing once every month of the property is posted.
        ''' </summary>
        Public Function GetCurrentPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollMonth Implements IST.GetCurrentPayrollMonth
            Return Records(Of PayrollMonth)().Where(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode AndAlso M.Posted = False).OrderBy(Function(M) M.FirstDate).FirstOrDefault
        End Function

        ''' <summary>
        ''' The property's earliest month, posted or not.
        ''' </summary>
        Public Function GetFirstPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollMonth Implements IST.GetFirstPayrollMonth
            Return Records(Of PayrollMonth)().Where(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode).OrderBy(Function(M) M.FirstDate).FirstOrDefault
        End Function

        ''' <summary>
        ''' The latest month that begins before the given first date; Nothing for the first month.
        ''' </summary>
        Public Function GetPreviousPayrollMonthByFirstDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonthFirstDate As Date) As PayrollMonth Implements IST.GetPreviousPayrollMonthByFirstDate
            Return Records(Of PayrollMonth)().Where(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode AndAlso M.FirstDate < PayMonthFirstDate).OrderByDescending(Function(M) M.FirstDate).FirstOrDefault
        End Function

        ''' <summary>
        ''' PayMonth is "MM/yyyy". FirstDate and LastDate are the calendar month; StartDate and EndDate
        ''' the vacation period, which with a cut-off day C runs from the day after C of the month
        ''' before to day C of this month (with no cut-off, 0, it is the calendar month), by the same
        ''' rule as GetFakePayrollMonth.
        ''' </summary>
        Public Sub GetCalculatedMonthDates(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByRef FirstDate As Date, ByRef LastDate As Date, ByRef StartDate As Date, ByRef EndDate As Date, ByVal MonthCutOffDay As Integer, ByVal AutoAdjustVacationDaysAccordingToCalendarDays As Boolean) Implements IST.GetCalculatedMonthDates
            Dim Month As Integer = CInt(PayMonth.Substring(0, 2))
            Dim Year As Integer = CInt(PayMonth.Substring(3, 4))
            FirstDate = New Date(Year, Month, 1)
            LastDate = FirstDate.AddMonths(1).AddDays(-1)
            If MonthCutOffDay > 0 Then
                Dim PreviousMonth As Date = FirstDate.AddMonths(-1)
                StartDate = New Date(PreviousMonth.Year, PreviousMonth.Month, Math.Min(MonthCutOffDay, Date.DaysInMonth(PreviousMonth.Year, PreviousMonth.Month))).AddDays(1)
                EndDate = New Date(Year, Month, Math.Min(MonthCutOffDay, LastDate.Day))
            Else
                StartDate = FirstDate
                EndDate = LastDate
            End If
        End Sub

        ''' <summary>
        ''' The payroll month that the target date falls in. A month holds the calendar month
        ''' (FirstDate to LastDate) and its vacation period (StartDate to EndDate): with a cut-off day
        ''' in the property's main setup, the period runs from the day after the previous month's
        ''' cut-off day to this month's cut-off day, so a date after the cut-off day belongs to the
        ''' next month. The stored month is returned when there is one; otherwise a month built from
        ''' the main setup, not saved.
        ''' </summary>
        Public Function GetFakePayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TargetDate As Date) As PayrollMonth Implements IST.GetFakePayrollMonth
            Dim MainSetup As MainSetup = GetMainSetup(ClusterCode, PropertyCode)
            Dim CutOffDay As Integer = If(MainSetup Is Nothing, 0, MainSetup.MonthCutOffDay)
            Dim MonthDate As New Date(TargetDate.Year, TargetDate.Month, 1)
            If CutOffDay > 0 AndAlso TargetDate.Day > Math.Min(CutOffDay, Date.DaysInMonth(TargetDate.Year, TargetDate.Month)) Then
                MonthDate = MonthDate.AddMonths(1)
            End If
            Dim PayMonth As String = MonthDate.Month.ToString.PadLeft(2, "0"c) & "/" & MonthDate.Year.ToString.PadLeft(4, "0"c)

            Dim StoredMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            If StoredMonth IsNot Nothing Then Return StoredMonth

            Dim FakeMonth As New PayrollMonth With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth}
            FakeMonth.FirstDate = MonthDate
            FakeMonth.LastDate = MonthDate.AddMonths(1).AddDays(-1)
            If CutOffDay > 0 Then
                Dim PreviousMonth As Date = MonthDate.AddMonths(-1)
                FakeMonth.StartDate = New Date(PreviousMonth.Year, PreviousMonth.Month, Math.Min(CutOffDay, Date.DaysInMonth(PreviousMonth.Year, PreviousMonth.Month))).AddDays(1)
                FakeMonth.EndDate = New Date(MonthDate.Year, MonthDate.Month, Math.Min(CutOffDay, Date.DaysInMonth(MonthDate.Year, MonthDate.Month)))
            Else
                FakeMonth.StartDate = FakeMonth.FirstDate
                FakeMonth.EndDate = FakeMonth.LastDate
            End If
            FakeMonth.MonthCalendarDays = CInt(DateDiff(DateInterval.Day, FakeMonth.FirstDate, FakeMonth.LastDate)) + 1
            FakeMonth.MonthPayrollDays = GetMonthPayrollDays(If(MainSetup Is Nothing, Nothing, MainSetup.MonthDaysModeCode), FakeMonth.MonthCalendarDays)
            ' With auto adjustment the vacation days follow the days of the vacation period;
            ' otherwise they equal the payroll days.
            If MainSetup IsNot Nothing AndAlso MainSetup.AutoAdjustVacationDaysAccordingtoCalendarDays Then
                FakeMonth.MonthVacationDays = CDec(DateDiff(DateInterval.Day, FakeMonth.StartDate, FakeMonth.EndDate) + 1)
            Else
                FakeMonth.MonthVacationDays = FakeMonth.MonthPayrollDays
            End If
            Return FakeMonth
        End Function

        ''' <summary>
        ''' Payroll days of a month by the main setup's month-days mode: "1" calendar days, "2" and
        ''' "4" thirty days, "3" 365 / 12 days. Any other mode gives 0.
        ''' </summary>
        Private Shared Function GetMonthPayrollDays(ByVal MonthDaysModeCode As String, ByVal MonthCalendarDays As Integer) As Decimal
            Select Case MonthDaysModeCode
                Case "1"
                    Return MonthCalendarDays
                Case "2", "4"
                    Return 30
                Case "3"
                    Return Math.Round(CDec(365 / 12), 2, MidpointRounding.AwayFromZero)
            End Select
            Return 0
        End Function

        ''' <summary>
        ''' True when the vacation's first and last day fall in different vacation periods, so it
        ''' has to be split by payroll month.
        ''' </summary>
        Public Function VacationViolatesCutOffPeriod(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationStartDate As Date, ByVal VacationEndDate As Date) As Boolean Implements IST.VacationViolatesCutOffPeriod
            Dim StartMonth As PayrollMonth = GetFakePayrollMonth(ClusterCode, PropertyCode, VacationStartDate)
            Return VacationEndDate.Date > StartMonth.EndDate.Date
        End Function

        ''' <summary>
        ''' The month's stored rate for the currency; without one, the property's rate for it; the
        ''' master currency of the payroll setup counts 1 when no rate is stored at all.
        ''' </summary>
        Public Function GetExchangeRateByMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String) As Double Implements IST.GetExchangeRateByMonth
            Dim MonthRate As MonthlyExchangeRate = Records(Of MonthlyExchangeRate)().FirstOrDefault(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode AndAlso R.PayMonth = PayMonth AndAlso R.CurrencyCode = CurrencyCode)
            If MonthRate IsNot Nothing Then Return MonthRate.ExchangeRate
            Dim PropertyRate As PropertyCurrency = Records(Of PropertyCurrency)().FirstOrDefault(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode AndAlso R.CurrencyCode = CurrencyCode)
            If PropertyRate IsNot Nothing Then Return PropertyRate.ExchangeRate
            Dim Setup As PayrollSetup = GetPayrollSetup(ClusterCode, PropertyCode)
            If Setup IsNot Nothing AndAlso Setup.MasterCurrencyCode = CurrencyCode Then Return 1
            Throw New EntityNotExistException()
        End Function

        ''' <summary>
        ''' A transaction of a posted month fails with TransactionInClosedMonthException; one of a
        ''' blocked employee with EmployeeIsBlockedException. The month check comes first.
        ''' </summary>
        Public Sub ValidatePayrollMonthTransaction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) Implements IST.ValidatePayrollMonthTransaction
            Dim PayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            If PayrollMonth IsNot Nothing AndAlso PayrollMonth.Posted Then
                Throw New TransactionInClosedMonthException()
            End If
            If EmployeeIsBlocked(ClusterCode, PropertyCode, EmployeeNumber, PayMonth) Then
                Throw New EmployeeIsBlockedException(EmployeeNumber)
            End If
        End Sub

#End Region

#Region "Monthly Payrolls"

        Public Function GetMonthlyPayrolls(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayroll) Implements IST.GetMonthlyPayrolls
            Return Records(Of MonthlyPayroll)().Where(Function(P) P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode AndAlso P.PayMonth = PayMonth)
        End Function

        Public Function GetEmployeeMonthlyPayroll(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As MonthlyPayroll Implements IST.GetEmployeeMonthlyPayroll
            Return GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth).FirstOrDefault(Function(P) P.EmployeeNumber = EmployeeNumber)
        End Function

        Public Function GetMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayrollLaborSheet) Implements IST.GetMonthlyPayrollLaborSheet
            Return Records(Of MonthlyPayrollLaborSheet)().Where(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode AndAlso S.PayMonth = PayMonth)
        End Function

        Public Function GetMonthlyPayrollCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayrollCasualSheet) Implements IST.GetMonthlyPayrollCasualSheet
            Return Records(Of MonthlyPayrollCasualSheet)().Where(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode AndAlso S.PayMonth = PayMonth)
        End Function

        Public Function GetMonthlyPayrollCasualSheetByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As MonthlyPayrollCasualSheet Implements IST.GetMonthlyPayrollCasualSheetByEmployeeNumber
            Return GetMonthlyPayrollCasualSheet(ClusterCode, PropertyCode, PayMonth).FirstOrDefault(Function(S) S.EmployeeNumber = EmployeeNumber)
        End Function

        ''' <summary>
        ''' Prorates an amount of a whole month to the entitled days. WorkingDays mode pays the
        ''' entitled share of the month's payroll days; AbsentDays mode takes off, for each day short
        ''' of the month's payroll days, one calendar day's part of the amount. The result is never
        ''' below zero nor above the amount; rounding is away from zero.
        ''' </summary>
        Public Function GetCalculatedAmount(ByVal PayrollCalculationMode As Constants.PayrollCalculationModes, ByVal EntitledDays As Decimal, ByVal OriginalAmount As Decimal, ByVal MonthCalendarDays As Integer, ByVal MonthPayrollDays As Decimal, ByVal ApplyRounding As Boolean, ByVal RoundingDecimals As Integer) As Decimal Implements IST.GetCalculatedAmount
            Dim Amount As Decimal
            If EntitledDays >= MonthPayrollDays Then
                Amount = OriginalAmount
            ElseIf EntitledDays <= 0 Then
                Amount = 0
            ElseIf PayrollCalculationMode = Constants.PayrollCalculationModes.AbsentDays AndAlso MonthCalendarDays > 0 Then
                Amount = OriginalAmount - (OriginalAmount / MonthCalendarDays * (MonthPayrollDays - EntitledDays))
            ElseIf MonthPayrollDays > 0 Then
                Amount = OriginalAmount / MonthPayrollDays * EntitledDays
            Else
                Amount = 0
            End If
            If OriginalAmount >= 0 Then
                Amount = Math.Min(Math.Max(Amount, 0), OriginalAmount)
            Else
                Amount = Math.Max(Math.Min(Amount, 0), OriginalAmount)
            End If
            If ApplyRounding Then Amount = Math.Round(Amount, RoundingDecimals, MidpointRounding.AwayFromZero)
            Return Amount
        End Function

#End Region

#Region "Employees"

        Public Function GetEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal IncludeArchived As Boolean) As IQueryable(Of Employee) Implements IST.GetEmployees
            Return Records(Of Employee)().Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso (IncludeArchived OrElse E.Archived = False))
        End Function

        ''' <summary>
        ''' An employee is blocked once archived, or once paid off: a terminated payroll of the
        ''' employee lies in a posted month. No further transactions are taken for a blocked employee.
        ''' </summary>
        Public Function EmployeeIsBlocked(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Boolean Implements IST.EmployeeIsBlocked
            Dim Employee As Employee = GetEmployees(ClusterCode, PropertyCode, True).FirstOrDefault(Function(E) E.EmployeeNumber = EmployeeNumber)
            If Employee Is Nothing Then Return False
            If Employee.Archived Then Return True
            Return (From P In Records(Of MonthlyPayroll)()
                    Join M In Records(Of PayrollMonth)() On P.ClusterCode Equals M.ClusterCode And P.PropertyCode Equals M.PropertyCode And P.PayMonth Equals M.PayMonth
                    Where P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode AndAlso P.EmployeeNumber = EmployeeNumber AndAlso
                          P.Terminated = True AndAlso M.Posted = True).Any
        End Function

        ''' <summary>
        ''' Blocked as seen from the given month: archived, or paid off in a posted month that
        ''' begins before it. A month not stored yet is judged as the employee stands now.
        ''' </summary>
        Public Function EmployeeIsBlocked(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String) As Boolean Implements IST.EmployeeIsBlocked
            Dim PayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            If PayrollMonth Is Nothing Then Return EmployeeIsBlocked(ClusterCode, PropertyCode, EmployeeNumber)
            Dim Employee As Employee = GetEmployees(ClusterCode, PropertyCode, True).FirstOrDefault(Function(E) E.EmployeeNumber = EmployeeNumber)
            If Employee Is Nothing Then Return False
            If Employee.Archived Then Return True
            Dim FirstDate As Date = PayrollMonth.FirstDate
            Return (From P In Records(Of MonthlyPayroll)()
                    Join M In Records(Of PayrollMonth)() On P.ClusterCode Equals M.ClusterCode And P.PropertyCode Equals M.PropertyCode And P.PayMonth Equals M.PayMonth
                    Where P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode AndAlso P.EmployeeNumber = EmployeeNumber AndAlso
                          P.Terminated = True AndAlso M.Posted = True AndAlso M.FirstDate < FirstDate).Any
        End Function

        ''' <summary>
        ''' True when any monthly payroll of the employee lies in a posted (closed) month.
        ''' </summary>
        Public Function EmployeeHasMonthlyPayrollInClosedMonth(ByVal Employee As Employee) As Boolean Implements IST.EmployeeHasMonthlyPayrollInClosedMonth
            Dim ClusterCode As String = Employee.ClusterCode
            Dim PropertyCode As String = Employee.PropertyCode
            Dim EmployeeNumber As String = Employee.EmployeeNumber
            Return (From P In Records(Of MonthlyPayroll)()
                    Join M In Records(Of PayrollMonth)() On P.ClusterCode Equals M.ClusterCode And P.PropertyCode Equals M.PropertyCode And P.PayMonth Equals M.PayMonth
                    Where P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode AndAlso P.EmployeeNumber = EmployeeNumber AndAlso M.Posted = True).Any
        End Function

#End Region

    End Class

End Namespace
