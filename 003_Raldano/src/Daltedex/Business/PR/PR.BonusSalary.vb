' Computes an employee's bonus salary allowance from bonus rules, each naming a month in which a
' bonus falls. The main function bounds a period from the payroll month just after the previous
' bonus month up to the current payroll month, or up to the termination month for a terminated
' employee. It sums the allowance days of each payroll month in that period, then scales basic
' salary by the rule percent of the period's ending month and by days over 365. The helper queries
' return IQueryable results over the shared DataContext, so their filters run only when they are
' enumerated.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Persistence
Imports System.Data.Entity

Namespace Daltedex.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements Interfaces.PR.IPR

    ''' <summary>
    ''' BonusSalaryAllowanceDays is ByRef and added to, not reset, so the caller must pass zero to
    ''' get only this period's days; after a full calculation it holds the total rounded to two
    ''' decimals.
    ''' </summary>
    Private Function GetEmployeeBonusSalaryAllowance _
        (ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, _
         ByVal MonthlyPayroll As MonthlyPayroll, ByVal MonthDaysMode As String, ByVal AccruedVacationsOnOffDaysPaid As Boolean, _
         ByVal PayrollCalculationMode As String, ByVal BonusSalarySetup As BonusSalarySetup, ByVal BonusSalaryAllowance As Allowance, _
         ByVal BonusSalaryRules As IQueryable(Of BonusSalaryRule), ByRef BonusSalaryAllowanceDays As Decimal) As Decimal

        ' Employees whose payment duration code is "D" or "H" get nothing, as does any property
        ' with no bonus rules; Count() runs the rule query here.
        If SuspnededEmployee OrElse Employee.EmployeeType.PaymentDurationCode = "D" OrElse Employee.EmployeeType.PaymentDurationCode = "H" OrElse BonusSalaryRules.Count() = 0 Then Return 0

        Dim BonusSalaryPercent As Decimal
        Dim CurrencyDecimals As Integer = MonthlyPayroll.Currency.CurrencyDecimals
        ' PayMonth is expected as "MM/yyyy", so characters 0–1 hold the month and 3–6 the year.
        Dim PayMonth As Integer = PayrollMonth.PayMonth.Substring(0, 2)
        Dim PayYear As Integer = PayrollMonth.PayMonth.Substring(3, 4)
        Dim BonusLastDate As Date
        Dim FirstBonusLastMonth As PayrollMonth
        Dim PayrollMonths As IQueryable(Of PayrollMonth)

        ' A terminated employee's period ends at the next bonus month, for example the last day of
        ' December when the rules name months 6 and 12 and the payroll month is August.
        If Employee.EmployeeStateCode = "T" AndAlso
            (Employee.TerminationDate <= PayrollMonth.LastDate) Then
            BonusLastDate = GetNextBonusMonthLastDate(BonusSalaryRules, PayrollMonth)
        Else
            BonusLastDate = PayrollMonth.LastDate
        End If
        FirstBonusLastMonth = GetLastBonusMonth(BonusSalaryRules, PayrollMonth)
        BonusSalaryPercent = GetBonusSalaryPercent(Employee.ClusterCode, Employee.PropertyCode, BonusLastDate.Month)
        Dim BonusStartDatePayroll As Date = BonusLastDate
        If Employee.EmployeeStateCode = "T" Then
            ' Last day of the termination month; the filter below takes the earlier of this and
            ' BonusLastDate as the period's last month.
            BonusStartDatePayroll = New Date(Employee.TerminationDate.Value.Year, Employee.TerminationDate.Value.Month, 1).AddMonths(1).AddDays(-1)
        End If

        PayrollMonths = GetPayrollMonths(Employee.ClusterCode, Employee.PropertyCode). _
            Where(Function(P) P.FirstDate >= FirstBonusLastMonth.FirstDate And _
                               P.FirstDate <= If(BonusLastDate > BonusStartDatePayroll, BonusStartDatePayroll, BonusLastDate))

        If Employee.EligibleForBonus Then
            ' Returns 0 until MinimumMonths months after StartDate have passed the payroll month's
            ' first date; a missing MinimumMonths skips the check.
            If BonusSalarySetup.MinimumMonths IsNot Nothing AndAlso DateAdd(DateInterval.Month, BonusSalarySetup.MinimumMonths.GetValueOrDefault(), Employee.StartDate) > PayrollMonth.FirstDate Then Return 0

            For Each _PayrollMonth As PayrollMonth In PayrollMonths
                Dim _MonthlyPayroll As MonthlyPayroll = GetEmployeeMonthlyPayroll(Employee.ClusterCode, Employee.PropertyCode, _
                                                                            _PayrollMonth.PayMonth, Employee.EmployeeNumber)

                BonusSalaryAllowanceDays += GetEmployeeAllowanceDaysByPayrollMonth _
                    (Employee, _PayrollMonth, MonthDaysMode, AccruedVacationsOnOffDaysPaid, _
                     BonusSalaryAllowance, _PayrollMonth.FirstDate, _PayrollMonth.LastDate, False)
            Next

            ' Uses the unrounded day total, for example basic 3000, percent 50 and 182.5 days give
            ' 3000 × 50 / 100 × 0.5 = 750.
            Dim Amount As Decimal = (((MonthlyPayroll.BasicSalary.GetValueOrDefault() * BonusSalaryPercent) / 100) * (BonusSalaryAllowanceDays / 365))
            BonusSalaryAllowanceDays = Math.Round(BonusSalaryAllowanceDays, 2, MidpointRounding.AwayFromZero)

            If Amount > 0 Then Return Amount
        End If


        Return 0
    End Function

    Private Function GetPayrollMonths(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PayrollMonth)
        Return (New Persistence.DBContext.PayrollMonthPrst(DataContext)).GetAll.Where( _
            Function(P) P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode)
    End Function

    ''' <summary>
    ''' Picks the largest bonus month below CurrentMonth; FirstOrDefault yields 0 when none exists,
    ''' so it wraps to the largest month overall, for example months 6 and 12 with current month 3
    ''' give 12.
    ''' </summary>
    Private Function GetLastBonusMonth(ByVal BonusSaleryRules As IQueryable(Of BonusSalaryRule), ByVal CurrentMonth As Integer) As Integer
        Dim Month As Integer = (From B As BonusSalaryRule In BonusSaleryRules _
           Where B.BonusMonth < CurrentMonth _
           Order By B.BonusMonth Descending _
           Select B.BonusMonth).FirstOrDefault

        If Month = 0 Then Month = (From B As BonusSalaryRule In BonusSaleryRules Order By B.BonusMonth Select B.BonusMonth).Max()

        Return Month
    End Function

    Private Function GetNextBonusMonthLastDate(ByVal BonusSaleryRules As IQueryable(Of BonusSalaryRule), ByVal PayrollMonth As PayrollMonth) As Date
        Dim monthDays As Integer
        ' Smallest bonus month not before the payroll month, ending on that month's last day in
        ' the same year.
        Dim Month As BonusSalaryRule = (From X In (From Q In BonusSaleryRules Order By Q.BonusMonth) _
                    Where X.BonusMonth >= PayrollMonth.FirstDate.Month).FirstOrDefault

        If Month IsNot Nothing Then
            monthDays = Date.DaysInMonth(PayrollMonth.FirstDate.Year, Month.BonusMonth)
            Return New Date(PayrollMonth.FirstDate.Year, Month.BonusMonth, monthDays)
        Else
            ' No such month remains this year, so it wraps to the earliest bonus month of the
            ' following year.
            Month = (From X In (From Q In BonusSaleryRules Order By Q.BonusMonth)).FirstOrDefault
            monthDays = Date.DaysInMonth(PayrollMonth.FirstDate.Year + 1, Month.BonusMonth)
            Return New Date(PayrollMonth.FirstDate.Year + 1, Month.BonusMonth, monthDays)
        End If
    End Function

    Private Function GetLastBonusMonth(ByVal BonusSaleryRules As IQueryable(Of BonusSalaryRule), ByVal PayrollMonth As PayrollMonth) As PayrollMonth
        Dim BonusLastMonth As String
        ' Finds the latest bonus month strictly before the payroll month; the period starts the
        ' month after it, for example month 6 with an August payroll month gives "07/" plus that
        ' year.
        Dim Month As BonusSalaryRule = (From X In (From Q In BonusSaleryRules Order By Q.BonusMonth Descending) _
                        Where X.BonusMonth < PayrollMonth.FirstDate.Month).FirstOrDefault

        If Month IsNot Nothing Then
            Dim m As Integer = (Month.BonusMonth + 1)
            BonusLastMonth = m.ToString.PadLeft(2, "0") & "/" & PayrollMonth.FirstDate.Year
        Else
            Dim Bm As BonusSalaryRule = (From X In (From Q In BonusSaleryRules Order By Q.BonusMonth Descending)).FirstOrDefault
            ' With no earlier bonus month this year, the largest month is placed in the previous
            ' year and moved forward one month, so 12 becomes January of the current year.
            Dim d As Date = (New Date(PayrollMonth.FirstDate.Year - 1, Bm.BonusMonth, 1)).AddMonths(1)
            BonusLastMonth = (d.Month).ToString.PadLeft(2, "0") & "/" & d.Year
        End If

        Dim PMonth As PayrollMonth = GetPayrollMonth(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, BonusLastMonth)
        ' If no payroll month has that "MM/yyyy" key, falls back to the property's earliest
        ' payroll month.
        If PMonth Is Nothing Then PMonth = (From X In (From Q In GetPayrollMonths(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode) Order By Q.FirstDate)).FirstOrDefault

        Return PMonth
    End Function

    Private Function GetBonusSalaryPercent(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal BonusMonth As Integer) As Decimal
        Dim BonusSaleryRule As BonusSalaryRule = (From B As BonusSalaryRule In GetST.GetBonusSalaryRules(ClusterCode, PropertyCode) _
                                                 Where B.BonusMonth = BonusMonth).FirstOrDefault

        ' A bonus month with no rule yields 0 percent, which makes the computed amount 0.
        If BonusSaleryRule IsNot Nothing Then
            Return BonusSaleryRule.BasicSalaryPercent
        Else
            Return 0
        End If
    End Function

End Class
End Namespace
