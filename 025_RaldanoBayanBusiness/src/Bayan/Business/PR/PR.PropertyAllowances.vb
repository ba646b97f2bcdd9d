' Bayan PR helpers for the employee's property allowances, their views and their calculated and original
' amounts, which the other Bayan PR files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Base
Imports System.Transactions
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions
Imports System.Linq.Expressions
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation

Namespace Bayan.Business.PR

    Partial Public Class PR

    ''' <summary>
    ''' Narrows the employee's allowances to those that match AllowanceMode and, unless
    ''' IgnoreDateRange is set, to those active on at least one day between MonthFirstDate and
    ''' MonthLastDate. "ALL" keeps every allowance, and any mode other than the five codes keeps
    ''' none. The date test is an overlap: an allowance starting on the 20th of the month with no
    ''' EndDate is kept, while one that ended the day before MonthFirstDate is dropped.
    ''' </summary>
    Private Function GetEmployeeProfileAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceMode As String, ByVal IgnoreDateRange As Boolean, ByVal MonthFirstDate As Date, ByVal MonthLastDate As Date) As IQueryable(Of EmployeeAllowance)


        Dim EmployeeAllowances = Me.GetEmployeeAllowances(ClusterCode, PropertyCode, EmployeeNumber)
        ' The filter is composed onto the query and returned unexecuted, so nothing is read until
        ' the caller enumerates the result.
        Return EmployeeAllowances.Where(Function(A) _
            (AllowanceMode = "ALL" OrElse _
                (AllowanceMode = "OVT" AndAlso A.Allowance.AffectsOTCalculation) OrElse _
                (AllowanceMode = "VAC" AndAlso A.Allowance.AffectsVacationPaymentCalculation) OrElse _
                (AllowanceMode = "IND" AndAlso A.Allowance.AffectsIndemnityCalculation) OrElse _
                (AllowanceMode = "ISS" AndAlso A.Allowance.IncludedInSocialSecurity)) AndAlso _
                (IgnoreDateRange OrElse (
                    (A.StartDate <= MonthLastDate) AndAlso (A.EndDate Is Nothing OrElse A.EndDate >= MonthFirstDate))))


    End Function
    ''' <summary>
    ''' Builds the allowance rows shown before a payroll exists. It uses the employee's current
    ''' basic salary and the unit, occupation and grade passed in, and assumes a full 30-day month.
    ''' </summary>
    Public Function GetEmployeePropertyAllowancesViewBeforeCalculation(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal AllowanceMode As String, ByVal PayrollSetup As PayrollSetup, ByVal EmployeeunitID As Integer, ByVal EmployeeOccupationCode As String, ByVal EmployeeGradeCode As String) As List(Of EmployeeRecurringAllowance)
        Dim EmployeePropertyAllowancesView As New List(Of EmployeeRecurringAllowance)
        Dim EmployeePropertyAllowances = GetPropertyAllowances(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeunitID, EmployeeOccupationCode, EmployeeGradeCode, False, PayrollMonth.FirstDate, PayrollMonth.LastDate, AllowanceMode).ToList
        ' Both rates are looked up once for the pay month and shared by every allowance in the
        ' loop. They are Double here but arrive as Decimal in the amount helpers.
        Dim MasterCurrencyExchangeRate As Double = GetExchangeRateByMonth(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, PayrollSetup.MasterCurrencyCode)
        Dim EmployeeCurrencyExchangeRate As Double = GetExchangeRateByMonth(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.CurrencyCode)
        Dim BasicSalary = Employee.CurrentBasicSalary.GetValueOrDefault
        For Each PropertyAlowance In EmployeePropertyAllowances
            ' Eligibility of dependants is judged as of the month's last date, so a dependant
            ' added mid-month counts for the whole month.
            Dim IncludedDependants = GetEmployeeDependantsIncludedInPropertyAllowance(Employee, PropertyAlowance, PayrollMonth.LastDate)
            Dim PropertyAllowanceAmount = GetPropertyAllowanceCalculatedAmountBeforePayrollCalculation(Employee, PayrollMonth, PropertyAlowance, IncludedDependants, MasterCurrencyExchangeRate, EmployeeCurrencyExchangeRate)
            Dim PropertyAllowanceOriginalAmount = GetPropertyAllowanceOriginalAmount(Employee, PayrollMonth, BasicSalary, PropertyAlowance, IncludedDependants, PayrollSetup, MasterCurrencyExchangeRate, EmployeeCurrencyExchangeRate)
            ' The 30 stands as the days value for the row, matching the 30-day multiplier that the
            ' before-calculation amount uses for daily allowances.
            CreateEmployeePorpertyAllowancesView(EmployeePropertyAllowancesView, PropertyAlowance, Employee.EmployeeNumber, IncludedDependants, PropertyAllowanceAmount, 30, PropertyAllowanceOriginalAmount)
        Next
        Return EmployeePropertyAllowancesView
    End Function
    ''' <summary>
    ''' The payroll-time counterpart of the method above. It takes unit, occupation, grade and basic
    ''' salary from the month's MonthlyPayroll record rather than from the employee, always uses
    ''' mode "ALL", and works out the actual allowance days for each allowance.
    ''' </summary>
    Private Function GetEmployeePropertyAllowancesViewForCalculation(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal EmployeeMonthlyPayroll As MonthlyPayroll, ByVal MainSetup As MainSetup, ByVal PayrollSetup As PayrollSetup) As List(Of EmployeeRecurringAllowance)
        Dim EmployeePropertyAllowancesView As New List(Of EmployeeRecurringAllowance)
        Dim EmployeePropertyAllowances = GetPropertyAllowances(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeMonthlyPayroll.UnitID, EmployeeMonthlyPayroll.OccupationCode, EmployeeMonthlyPayroll.GradeCode, False, PayrollMonth.FirstDate, PayrollMonth.LastDate, "ALL").ToList
        Dim MasterCurrencyExchangeRate As Double = GetExchangeRateByMonth(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, PayrollSetup.MasterCurrencyCode)
        Dim EmployeeCurrencyExchangeRate As Double = GetExchangeRateByMonth(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.CurrencyCode)

        For Each PropertyAlowance In EmployeePropertyAllowances
            Dim IncludedDependants = GetEmployeeDependantsIncludedInPropertyAllowance(Employee, PropertyAlowance, PayrollMonth.LastDate)
            ' An open-ended allowance is treated as running to the month's last date when its days
            ' are counted.
            Dim AllowanceDays = GetEmployeeAllowanceDaysByPayrollMonth(Employee, PayrollMonth, MainSetup.MonthDaysModeCode, MainSetup.AccruedVacationOnOffDaysPaid, PropertyAlowance.Allowance, PropertyAlowance.StartDate, If(PropertyAlowance.EndDate, PayrollMonth.LastDate), True)
            Dim PropertyAllowanceAmount = GetPropertyAllowanceCalculatedAmountforPayrollCalculation(Employee, PayrollMonth, EmployeeMonthlyPayroll, PropertyAlowance, IncludedDependants, AllowanceDays, MainSetup, PayrollSetup, MasterCurrencyExchangeRate, EmployeeCurrencyExchangeRate)
            ' The original amount uses the payroll's basic salary, which is 0 when none is set, so
            ' it stays consistent with the calculated amount on the same row.
            Dim PropertyAllowanceOriginalAmount = GetPropertyAllowanceOriginalAmount(Employee, PayrollMonth, EmployeeMonthlyPayroll.BasicSalary.GetValueOrDefault, PropertyAlowance, IncludedDependants, PayrollSetup, MasterCurrencyExchangeRate, EmployeeCurrencyExchangeRate)
            CreateEmployeePorpertyAllowancesView(EmployeePropertyAllowancesView, PropertyAlowance, Employee.EmployeeNumber, IncludedDependants, PropertyAllowanceAmount, AllowanceDays, PropertyAllowanceOriginalAmount)
        Next

        Return EmployeePropertyAllowancesView
    End Function

    ''' <summary>
    ''' Estimates a full month's amount. The dependant multiplier is the count of included
    ''' dependants when the allowance targets a dependant type or relation, which gives 0 when none
    ''' qualify; otherwise it is 1. A percent-of-basic allowance is not converted between
    ''' currencies. A fixed allowance is scaled by the master-to-employee rate ratio, so a rate of 0
    ''' for the employee currency makes the Decimal division throw.
    ''' </summary>
    Private Function GetPropertyAllowanceCalculatedAmountBeforePayrollCalculation(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth,
                                                  ByVal PropertyAlowance As PropertyAllowance, ByVal IncludedDependants As List(Of EmployeeDependant),
                                                  ByVal MasterCurrencyExchangeRate As Decimal, ByVal EmployeeCurrencyExchangeRate As Decimal) As Decimal
        Dim NumberOfDepandants As Integer
        Dim PropertyAllowanceAmountnotRounded As Decimal
        ' For example, an allowance with a DependantRelationCode and two included dependants
        ' doubles the amount, and the same allowance with an empty list yields 0.
        NumberOfDepandants = If(PropertyAlowance.DependantTypeCode IsNot Nothing OrElse PropertyAlowance.DependantRelationCode IsNot Nothing, IncludedDependants.Count, 1)
        If PropertyAlowance.PercentOfBasic Then
            Dim CalculatedPercentOfBasicForDependants As Decimal = Employee.CurrentBasicSalary.GetValueOrDefault * (PropertyAlowance.AllowanceAmount / 100) * NumberOfDepandants
            PropertyAllowanceAmountnotRounded = CalculatedPercentOfBasicForDependants
        Else
            If PropertyAlowance.Allowance.Daily Then
                ' A daily allowance of 10 with a master rate of 1, an employee rate of 0.5 and one
                ' dependant gives 10 × 30 × 2 × 1 = 600.
                PropertyAllowanceAmountnotRounded = (PropertyAlowance.AllowanceAmount * 30) * (MasterCurrencyExchangeRate / EmployeeCurrencyExchangeRate) * NumberOfDepandants
            Else
                PropertyAllowanceAmountnotRounded = PropertyAlowance.AllowanceAmount * (MasterCurrencyExchangeRate / EmployeeCurrencyExchangeRate) * NumberOfDepandants
            End If

        End If

        ' Rounding uses the employee currency's decimal places with midpoints away from zero, so
        ' 2.345 at 2 decimals becomes 2.35.
        Dim PropertyAllowanceCalculatedAmount As Decimal = Math.Round(PropertyAllowanceAmountnotRounded, Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)
        Return PropertyAllowanceCalculatedAmount
    End Function

    ''' <summary>
    ''' The payroll-time amount. It uses the same dependant multiplier and currency ratio as the
    ''' before-calculation version, but replaces the fixed 30 with the actual AllowanceDays for the
    ''' month.
    ''' </summary>
    Private Function GetPropertyAllowanceCalculatedAmountforPayrollCalculation(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                                 ByVal PropertyAlowance As PropertyAllowance, ByVal IncludedDependants As List(Of EmployeeDependant),
                                                     ByVal AllowanceDays As Decimal, ByVal MainSetup As MainSetup, ByVal Payrollsetup As PayrollSetup, ByVal MasterCurrencyExchangeRate As Decimal, ByVal EmployeeCurrencyExchangeRate As Decimal) As Decimal
        Dim NumberOfDepandants As Integer
        Dim PropertyAllowanceAmountnotRounded As Decimal

        If PropertyAlowance.DependantTypeCode IsNot Nothing OrElse PropertyAlowance.DependantRelationCode IsNot Nothing Then
            NumberOfDepandants = IncludedDependants.Count
        Else
            NumberOfDepandants = 1
        End If

        If PropertyAlowance.PercentOfBasic Then
            Dim CalculatedPercentOfBasicForDependants As Decimal = EmployeeMonthlyPayroll.BasicSalary.GetValueOrDefault * (PropertyAlowance.AllowanceAmount / 100) * NumberOfDepandants
            ' The monthly percent-of-basic figure is passed with the calculation mode,
            ' AllowanceDays, the month's calendar days and the payroll's days to
            ' GetST.GetCalculatedAmount, and that result becomes the amount.
            Dim CalculatedPercentOfBasicAmount = GetST.GetCalculatedAmount(MainSetup.PayrollCalculationModeID, AllowanceDays,
                                                       CalculatedPercentOfBasicForDependants, PayrollMonth.MonthCalendarDays, EmployeeMonthlyPayroll.MonthPayrollDays, True, Employee.Currency.CurrencyDecimals)

            PropertyAllowanceAmountnotRounded = CalculatedPercentOfBasicAmount
        Else
            ' Daily allowances skip GetST and multiply directly by AllowanceDays. For example, 10
            ' per day over 12.5 days at equal rates with one dependant gives 125.
            If PropertyAlowance.Allowance.Daily Then
                PropertyAllowanceAmountnotRounded = PropertyAlowance.AllowanceAmount * AllowanceDays * (MasterCurrencyExchangeRate / EmployeeCurrencyExchangeRate) * NumberOfDepandants
            Else
                Dim AllowanceAmount As Decimal = PropertyAlowance.AllowanceAmount * (MasterCurrencyExchangeRate / EmployeeCurrencyExchangeRate) * NumberOfDepandants
                ' A fixed monthly allowance is first converted and multiplied by dependants, then
                ' handed to GetST.GetCalculatedAmount with the same day counts as the
                ' percent-of-basic branch.
                Dim CalculatedStandardAllowanceAmount = GetST.GetCalculatedAmount(MainSetup.PayrollCalculationModeID, AllowanceDays,
                                                                 AllowanceAmount, PayrollMonth.MonthCalendarDays, EmployeeMonthlyPayroll.MonthPayrollDays, True, Employee.Currency.CurrencyDecimals)

                PropertyAllowanceAmountnotRounded = CalculatedStandardAllowanceAmount
            End If
        End If

        ' Rounds again to the employee currency's decimals. This also covers the daily branch,
        ' whose product is otherwise unrounded.
        Dim PropertyAllowanceCalculatedAmount As Decimal = Math.Round(PropertyAllowanceAmountnotRounded, Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)
        Return PropertyAllowanceCalculatedAmount
    End Function

    ''' <summary>
    ''' The undiscounted monthly amount, with no day count applied. Percent-of-basic uses the
    ''' BasicSalary passed in by the caller. Every other allowance, daily or not, is the converted
    ''' AllowanceAmount times dependants, so for a daily allowance the result is the per-day rate.
    ''' </summary>
    Private Function GetPropertyAllowanceOriginalAmount(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal BasicSalary As Decimal,
                                                  ByVal PropertyAlowance As PropertyAllowance, ByVal IncludedDependants As List(Of EmployeeDependant), ByVal Payrollsetup As PayrollSetup,
                                                  ByVal MasterCurrencyExchangeRate As Decimal, ByVal EmployeeCurrencyExchangeRate As Decimal) As Decimal
        ' The same dependant rule as the two calculated-amount methods; the reversed order of the
        ' two checks does not change the result.
        Dim NumberOfDepandants = If(PropertyAlowance.DependantRelationCode IsNot Nothing OrElse PropertyAlowance.DependantTypeCode IsNot Nothing, IncludedDependants.Count, 1)
        Dim PropertyAllowanceAmountnotRounded As Decimal

        If PropertyAlowance.PercentOfBasic Then
            PropertyAllowanceAmountnotRounded = BasicSalary * (PropertyAlowance.AllowanceAmount / 100) * NumberOfDepandants
        Else
            PropertyAllowanceAmountnotRounded = (PropertyAlowance.AllowanceAmount * (MasterCurrencyExchangeRate / EmployeeCurrencyExchangeRate)) * NumberOfDepandants
        End If
        ' Rounded the same way as the calculated amounts, so the two values on a row can be
        ' compared directly.
        Dim PropertyAllowanceCalculatedAmount = Math.Round(PropertyAllowanceAmountnotRounded, Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)
        Return PropertyAllowanceCalculatedAmount
    End Function

    End Class

End Namespace
