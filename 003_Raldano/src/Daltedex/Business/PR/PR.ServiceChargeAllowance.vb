' Works out an employee's service charge allowance for one payroll month and records it through
' UpdateEmployeeMonthlyPayrollAllowance, updating the point figures kept on the MonthlyPayroll
' row. An employee can take up to three paths: employees with payment duration code "D" get the
' casual sheet amount, and any non-"H" employee then gets either a fixed amount or a points-based
' amount, depending on FixedSCAmount. The regular method derives amounts through the Get...
' helpers and converts them by exchange rates, while the terminated variant writes an amount
' supplied by its caller. The class-level SuspnededEmployee flag gates every path, and both
' calculators rethrow any failure as a PayrollCalculationException. A check that fixed amounts fit
' within the month's service charge total, and a salary-band rule lookup, complete the set.
Namespace Daltedex.Business.PR
Partial Public Class PR
    Inherits Daltedex.Base.BusinessManagerBase
    Implements Daltedex.Interfaces.PR.IPR


#Region "Fields"

#End Region


#Region "Methods"

    ''' <summary>
    ''' The three If blocks below are not exclusive: an employee with code "D" also passes the
    ''' "&lt;&gt; H" tests, so they may get both the casual amount and a fixed or points amount
    ''' written for the same allowance code and month. Start and end month are both
    ''' PayrollMonth.PayMonth in every call. EmployeeServiceChargeAllowance is declared but never
    ''' assigned before being passed to each update. EmployeeServiceChargeAmount starts at 0 and is
    ''' handed to the getter before it goes to the update.
    ''' </summary>
    Private Sub CalculateEmployeeServiceChargeAllowance(ByVal Employee As Entities.Employee,
                                                     ByVal PayrollMonth As Daltedex.Entities.PayrollMonth,
                                                     ByVal EmployeeHiredInClosedMonth As Boolean,
                                                     ByVal EmployeeHiredInClosedMonthRetroactiveMonths As List(Of Daltedex.Entities.PayrollMonth),
                                                     ByVal MonthlyPayroll As Entities.MonthlyPayroll,
                                                     ByVal MainSetup As Entities.MainSetup,
                                                     ByVal MasterCurrencyCode As String,
                                                     ByVal MasterCurrencyExchangeRate As Decimal,
                                                     ByVal ServiceChargeSetup As Daltedex.Entities.ServiceChargeSetup,
                                                     ByVal ServiceChargeAllowance As Entities.Allowance,
                                                     ByVal Commit As Boolean)
        Try


            Dim EmployeeServiceChargeAllowance As Decimal?
            Dim EmployeeServiceChargeAmount As Decimal
            Dim ServiceChargeAmount As Decimal
            Dim CasualServiceChargeAmount As Decimal
            Dim FixedServiceChargeAmount As Decimal
            Dim EmployeeServiceChargePoints As Decimal
            Dim EmployeeServiceChargeValue As Decimal
            Dim ExchangeRate As Double? = MonthlyPayroll.ExchangeRate
            ' Decimal places of the payroll's currency; used only to round the points-based value.
            Dim CurrencyDecimals As Integer = GetST().GetCurrency(MonthlyPayroll.CurrencyCode).CurrencyDecimals

            EmployeeServiceChargeAmount = 0

            If Employee.EmployeeType.PaymentDurationCode = "D" AndAlso SuspnededEmployee = False Then
                If MonthlyPayroll.MonthlyPayrollCasualSheet IsNot Nothing Then

                    ' A null casual sheet amount becomes 0, and a zero amount skips the update
                    ' entirely, so nothing is written for this path.
                    CasualServiceChargeAmount = MonthlyPayroll.MonthlyPayrollCasualSheet.SCAmount.GetValueOrDefault()

                    If CasualServiceChargeAmount <> 0 Then
                        UpdateEmployeeMonthlyPayrollAllowance(Employee,
                         MonthlyPayroll,
                         PayrollMonth.PayMonth,
                         PayrollMonth.PayMonth,
                         ServiceChargeAllowance.AllowanceCode,
                         EmployeeServiceChargeAllowance,
                         CasualServiceChargeAmount,
                         0,
                         0,
                         Commit)
                    End If


                End If
            End If

            ' Fixed-amount path; FixedSCAmount makes it exclusive with the points path at the next
            ' If.
            If Employee.EmployeeType.PaymentDurationCode <> "H" AndAlso _
           Employee.FixedSCAmount = True AndAlso _
           SuspnededEmployee = False Then
                ' The helper returns the fixed amount already adjusted for this month, including
                ' the hired-in-closed-month retroactive months; a result of 0 means no allowance
                ' row is written.
                FixedServiceChargeAmount = GetEmployeeActualFixedServiceChargeAmount(Employee,
                                                                                     PayrollMonth,
                                                                                     EmployeeHiredInClosedMonth,
                                                                                     EmployeeHiredInClosedMonthRetroactiveMonths,
                                                                                     MainSetup.MonthDaysModeCode,
                                                                                     MainSetup.AccruedVacationOnOffDaysPaid,
                                                                                     MainSetup.PayrollCalculationModeID,
                                                                                     MasterCurrencyCode,
                                                                                     MasterCurrencyExchangeRate,
                                                                                     ServiceChargeSetup,
                                                                                     ServiceChargeAllowance,
                                                                                     EmployeeServiceChargeAmount)

                If FixedServiceChargeAmount <> 0 Then
                    UpdateEmployeeMonthlyPayrollAllowance(Employee,
                         MonthlyPayroll,
                         PayrollMonth.PayMonth,
                         PayrollMonth.PayMonth,
                         ServiceChargeAllowance.AllowanceCode,
                         EmployeeServiceChargeAllowance,
                         FixedServiceChargeAmount,
                         0,
                         EmployeeServiceChargeAmount,
                         Commit)
                End If
            End If

            ' Points path, taken only when FixedSCAmount is False. When points come out as zero,
            ' the Else at the end clears both point fields on the payroll row.
            If Employee.EmployeeType.PaymentDurationCode <> "H" AndAlso _
             SuspnededEmployee = False AndAlso _
             Employee.FixedSCAmount = False Then

                Dim SCPoints As Decimal
                ' The points returned here drive the money value; the SCPoints figure stored later
                ' is worked out separately and need not match it.
                EmployeeServiceChargePoints = GetEmployeeActualServiceChargePoints(Employee,
                                                                                     PayrollMonth,
                                                                                     EmployeeHiredInClosedMonth,
                                                                                     EmployeeHiredInClosedMonthRetroactiveMonths,
                                                                                     MainSetup.MonthDaysModeCode,
                                                                                     MainSetup.AccruedVacationOnOffDaysPaid,
                                                                                     MainSetup.PayrollCalculationModeID,
                                                                                     MasterCurrencyCode,
                                                                                     MasterCurrencyExchangeRate,
                                                                                     ServiceChargeSetup,
                                                                                     ServiceChargeAllowance,
                                                                                     EmployeeServiceChargeAmount)


                If EmployeeServiceChargePoints <> 0 Then

                    ' A terminated employee whose termination date falls on or before the month's
                    ' last date is priced at the setup's ApproximateRate instead of the month's
                    ' SCRate. A null ApproximateRate gives 0, so the value written is 0 but the
                    ' update still runs.
                    If Employee.EmployeeStateCode = "T" AndAlso _
                        (Employee.TerminationDate <= PayrollMonth.LastDate) Then

                        ServiceChargeAmount = ServiceChargeSetup.ApproximateRate.GetValueOrDefault()
                    Else
                        ServiceChargeAmount = PayrollMonth.SCRate
                    End If


                    ' Value in master currency terms, converted to the payroll currency by
                    ' dividing by the payroll's exchange rate. Example: 12.5 points × rate 3 ×
                    ' master rate 1 = 37.5; with a payroll rate of 4 that is 9.375, which rounds
                    ' away from zero to 9.38 at 2 decimals.
                    Dim EmployeeTryServiceChargeAmount As Decimal = EmployeeServiceChargePoints * ServiceChargeAmount * MasterCurrencyExchangeRate

                    ' The payroll rate is a nullable Double, so this division mixes Decimal with
                    ' Double before the result is stored back as Decimal.
                    EmployeeServiceChargeValue = EmployeeTryServiceChargeAmount / ExchangeRate
                    EmployeeServiceChargeValue = Math.Round(EmployeeServiceChargeValue, CurrencyDecimals, MidpointRounding.AwayFromZero)

                    UpdateEmployeeMonthlyPayrollAllowance(Employee,
                         MonthlyPayroll,
                         PayrollMonth.PayMonth,
                         PayrollMonth.PayMonth,
                         ServiceChargeAllowance.AllowanceCode,
                         EmployeeServiceChargeAllowance,
                         EmployeeServiceChargeValue,
                         0,
                         EmployeeServiceChargeAmount,
                         Commit)

                    ' The stored SCPoints come either from the employee record or, when points are
                    ' salary-based, from the rule whose salary band contains the basic salary
                    ' expressed in master currency.
                    SCPoints = 0

                    Dim EmployeeBasicSalaryPoints As Decimal
                    Dim EmployeeServiceChargePointsRule As Entities.SCPointRule

                    If ServiceChargeSetup.PointsBySalary = False Then
                        SCPoints = Employee.SCPoints
                    Else
                        Dim CurrencyExchangeRate As Double
                        Dim EmployeeBasicSalaryD As Double
                        Dim EmployeeBasicSalaryPointsD As Double?
                        Dim EmployeeExchangeRate As Double?

                        CurrencyExchangeRate = MasterCurrencyExchangeRate
                        EmployeeBasicSalaryD = MonthlyPayroll.BasicSalary.GetValueOrDefault()
                        EmployeeExchangeRate = MonthlyPayroll.ExchangeRate
                        ' Converts basic salary into master currency. Example: salary 1000 at a
                        ' payroll rate of 2 with a master rate of 4 gives 1000 × 2 / 4 = 500,
                        ' which is the value matched against rule bands.
                        EmployeeBasicSalaryPointsD = EmployeeBasicSalaryD * EmployeeExchangeRate / CurrencyExchangeRate

                        EmployeeBasicSalaryPoints = EmployeeBasicSalaryPointsD


                        ' Band lookup goes through the ST service, not through the local
                        ' GetEmployeeServiceChargePointsRule below.
                        EmployeeServiceChargePointsRule = GetST().GetServiceChargePointRule(Employee.ClusterCode,
                                                                 Employee.PropertyCode,
                                                                 EmployeeBasicSalaryPoints)

                        If EmployeeServiceChargePointsRule IsNot Nothing Then
                            SCPoints = EmployeeServiceChargePointsRule.SCPoints
                        Else
                            ' With no matching band the stored points are 0 here, whereas the
                            ' terminated variant falls back to the employee's own SCPoints.
                            SCPoints = 0
                        End If
                    End If


                    ' SCPoints keeps the configured or band points, while ActualSCPoints keeps the
                    ' points the money value was computed from.
                    MonthlyPayroll.SCPoints = SCPoints
                    MonthlyPayroll.ActualSCPoints = EmployeeServiceChargePoints

                Else
                    MonthlyPayroll.SCPoints = 0
                    MonthlyPayroll.ActualSCPoints = 0
                End If

            End If

        Catch ex As Exception
            ' The message uses the inner exception's text when there is one, otherwise the caught
            ' exception's own message.
            Throw New Daltedex.Entities.Extensions.PayrollCalculationException(New Entities.Extensions.AnonymousTypes.SystemLexicon("CalculateEmployeeServiceChargeAllowance").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same three paths as the regular calculation, but every path writes the caller's
    ''' ServiceChargeAmount as given: no rate multiplication, exchange conversion or rounding
    ''' happens here. The fixed and points paths pass a day count from
    ''' GetEmployeeAllowanceDaysByPayrollMonth over the whole month instead of a getter result, and
    ''' there is no hired-in-closed-month handling. A zero ServiceChargeAmount writes nothing on the
    ''' daily and fixed paths.
    ''' </summary>
    Private Sub CalculateTerminatedEmployeeServiceChargeAllowance(ByVal Employee As Entities.Employee,
                                                             ByVal PayrollMonth As Daltedex.Entities.PayrollMonth,
                                                             ByVal MonthlyPayroll As Entities.MonthlyPayroll,
                                                             ByVal MainSetup As Entities.MainSetup,
                                                             ByVal MasterCurrencyExchangeRate As Decimal,
                                                             ByVal ServiceChargeAmount As Decimal,
                                                             ByVal ServiceChargeSetup As Daltedex.Entities.ServiceChargeSetup,
                                                             ByVal ServiceChargeAllowance As Entities.Allowance,
                                                             ByVal Commit As Boolean)
        Try
            Dim EmployeeServiceChargeAllowance As Decimal?
            Dim EmployeeServiceChargeAmount As Decimal
            Dim SCAmount As Decimal
            Dim ExchangeRate As Double? = MonthlyPayroll.ExchangeRate
            Dim CurrencyDecimals As Integer = GetST().GetCurrency(MonthlyPayroll.CurrencyCode).CurrencyDecimals

            EmployeeServiceChargeAmount = 0

            ' Suspension is checked once around all three paths; the repeated check in the points
            ' condition below is always True at that point.
            If SuspnededEmployee = False Then

                If Employee.EmployeeType.PaymentDurationCode = "D" Then

                    If ServiceChargeAmount <> 0 Then
                        UpdateEmployeeMonthlyPayrollAllowance(Employee,
                         MonthlyPayroll,
                         PayrollMonth.PayMonth,
                         PayrollMonth.PayMonth,
                         ServiceChargeAllowance.AllowanceCode,
                         EmployeeServiceChargeAllowance,
                         ServiceChargeAmount,
                         0,
                         0,
                         Commit)
                    End If

                End If

                If Employee.EmployeeType.PaymentDurationCode <> "H" AndAlso _
                    Employee.FixedSCAmount = True Then

                    If ServiceChargeAmount <> 0 Then

                        ' Days are counted from the month's first to last date with the final
                        ' argument False, and the result is passed as the update's ninth argument,
                        ' the slot that in the regular method carries the getter's amount.
                        EmployeeServiceChargeAmount = GetEmployeeAllowanceDaysByPayrollMonth(Employee,
                                                                                             PayrollMonth,
                                                                                             MainSetup.MonthDaysModeCode,
                                                                                             MainSetup.AccruedVacationOnOffDaysPaid,
                                                                                             ServiceChargeAllowance,
                                                                                             PayrollMonth.FirstDate,
                                                                                             PayrollMonth.LastDate,
                                                                                             False)

                        UpdateEmployeeMonthlyPayrollAllowance(Employee,
                             MonthlyPayroll,
                             PayrollMonth.PayMonth,
                             PayrollMonth.PayMonth,
                             ServiceChargeAllowance.AllowanceCode,
                             EmployeeServiceChargeAllowance,
                             ServiceChargeAmount,
                             0,
                             EmployeeServiceChargeAmount,
                             Commit)
                    End If

                End If

                If Employee.EmployeeType.PaymentDurationCode <> "H" AndAlso _
                 SuspnededEmployee = False AndAlso _
                 Employee.FixedSCAmount = False Then

                    Dim SCPoints As Decimal

                    ' Despite its name SCAmount holds the employee's actual points; it is stored
                    ' as ActualSCPoints below. A null payroll exchange rate reaches the helper as
                    ' 0 through GetValueOrDefault.
                    SCAmount = GetEmployeeActualServiceChargePointsByPayrollMonth(Employee,
                                                                                     PayrollMonth,
                                                                                     MainSetup.MonthDaysModeCode,
                                                                                     MainSetup.AccruedVacationOnOffDaysPaid,
                                                                                     MainSetup.PayrollCalculationModeID,
                                                                                     MasterCurrencyExchangeRate,
                                                                                     ServiceChargeSetup,
                                                                                     ServiceChargeAllowance,
                                                                                     MonthlyPayroll.BasicSalary.GetValueOrDefault(),
                                                                                     CDec(MonthlyPayroll.ExchangeRate.GetValueOrDefault()),
                                                                                     EmployeeServiceChargeAmount)

                    ' Zero points skip the allowance write and clear both point fields, even when
                    ' ServiceChargeAmount itself is non-zero.
                    If SCAmount <> 0 Then

                        EmployeeServiceChargeAmount = GetEmployeeAllowanceDaysByPayrollMonth(Employee,
                                                                                         PayrollMonth,
                                                                                         MainSetup.MonthDaysModeCode,
                                                                                         MainSetup.AccruedVacationOnOffDaysPaid,
                                                                                         ServiceChargeAllowance,
                                                                                         PayrollMonth.FirstDate,
                                                                                         PayrollMonth.LastDate,
                                                                                         False)

                        ' The amount written is the supplied ServiceChargeAmount, not points
                        ' multiplied by a rate; the points only decide whether anything is
                        ' written.
                        UpdateEmployeeMonthlyPayrollAllowance(Employee,
                         MonthlyPayroll,
                         PayrollMonth.PayMonth,
                         PayrollMonth.PayMonth,
                         ServiceChargeAllowance.AllowanceCode,
                         EmployeeServiceChargeAllowance,
                         ServiceChargeAmount,
                         0,
                         EmployeeServiceChargeAmount,
                         Commit)

                        SCPoints = 0

                        Dim EmployeeBasicSalaryPoints As Decimal
                        Dim EmployeeServiceChargePointsRule As Entities.SCPointRule

                        If ServiceChargeSetup.PointsBySalary = False Then
                            SCPoints = Employee.SCPoints
                        Else
                            Dim CurrencyExchangeRate As Double
                            Dim EmployeeBasicSalaryD As Double
                            Dim EmployeeBasicSalaryPointsD As Double?
                            Dim EmployeeExchangeRate As Double?

                            CurrencyExchangeRate = MasterCurrencyExchangeRate
                            EmployeeBasicSalaryD = MonthlyPayroll.BasicSalary.GetValueOrDefault()
                            EmployeeExchangeRate = MonthlyPayroll.ExchangeRate
                            ' Same master-currency conversion as in the regular method, e.g. 1000
                            ' × 2 / 4 = 500.
                            EmployeeBasicSalaryPointsD = EmployeeBasicSalaryD * EmployeeExchangeRate / CurrencyExchangeRate

                            EmployeeBasicSalaryPoints = EmployeeBasicSalaryPointsD

                            EmployeeServiceChargePointsRule = GetST().GetServiceChargePointRule(Employee.ClusterCode,
                                                                     Employee.PropertyCode,
                                                                     EmployeeBasicSalaryPoints)

                            If EmployeeServiceChargePointsRule IsNot Nothing Then
                                SCPoints = EmployeeServiceChargePointsRule.SCPoints
                            Else
                                ' Falls back to the employee's own points when no salary band
                                ' matches, unlike the regular calculation, which stores 0.
                                SCPoints = Employee.SCPoints
                            End If
                        End If

                        MonthlyPayroll.SCPoints = SCPoints
                        MonthlyPayroll.ActualSCPoints = SCAmount

                    Else
                        MonthlyPayroll.SCPoints = 0
                        MonthlyPayroll.ActualSCPoints = 0
                    End If

                End If

            End If

        Catch ex As Exception
            ' Uses the same lexicon key as the regular calculation, so failures from both methods
            ' carry the same label.
            Throw New Daltedex.Entities.Extensions.PayrollCalculationException(New Entities.Extensions.AnonymousTypes.SystemLexicon("CalculateEmployeeServiceChargeAllowance").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Adds up every qualifying fixed service charge amount converted into master currency and
    ''' throws TotalServiceChargeExceedPayrollMonthServiceChargeAmountException when the total is
    ''' above the payroll month's SCAmount. Employees using the points path are not counted.
    ''' </summary>
    Private Sub ValidateServiceChargeAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String)
        Dim TotalServiceChargeAmount As Double

        Dim MyST As Daltedex.Interfaces.ST.IST = GetST()

        Dim PayrollSetup = MyST.GetPayrollSetup(ClusterCode, PropertyCode)

        Dim PayrollMonthMasterCurrencyCode As String = PayrollSetup.MasterCurrencyCode
        ' Master currency rate for the month; every employee amount is divided by it so all
        ' amounts end up in master currency terms.
        Dim PayrollMonthMasterCurrencyExchangeRate As Decimal =
            MyST.GetExchangeRateByMonth(ClusterCode, PropertyCode, PayMonth, PayrollMonthMasterCurrencyCode)

        Dim PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)

        Dim Employees = GetPayrollCalculationEmployees(ClusterCode, PropertyCode, PayMonth)
        ' Looks up one rate per distinct employee currency instead of one per employee.
        ' AsEnumerable moves the Select into memory, so each rate comes from the ST service call
        ' inside the lambda.
        Dim CurrenciesExchangeRates = (From Employee In Employees
         Select Employee.CurrencyCode).Distinct().AsEnumerable().
             Select(Function(CurrencyCode) New With
                    {
                    .CurrencyCode = CurrencyCode,
                    .ExchangeRate = MyST.GetExchangeRateByMonth(ClusterCode, PropertyCode, PayMonth, CurrencyCode)
                    }).ToList()

        ' Employees are loaded again here rather than reusing the list above. SuspnededEmployee is
        ' a member of the class, not of Employee, so it keeps or drops every row at once. Only
        ' positive SCAmount values count.
        Dim EmployeesServiceChargeAmounts = (From Employee In GetPayrollCalculationEmployees(ClusterCode,
                                                                                           PropertyCode,
                                                                                           PayMonth)
                                            Where Employee.FixedSCAmount = True AndAlso _
                                                  Employee.EmployeeType.PaymentDurationCode <> "H" AndAlso _
                                                  SuspnededEmployee = False AndAlso _
                                                  Employee.SCAmount > 0
                                            Select Employee.CurrencyCode, Employee.SCAmount).ToList()

        ' Each amount is converted with its currency's rate and divided by the master rate.
        ' Example: SCAmount 100 at a currency rate of 3 with a master rate of 1.5 adds 100 × 3 /
        ' 1.5 = 200. An empty list sums to 0, so the check passes. First throws if a currency has
        ' no rate entry.
        TotalServiceChargeAmount = Aggregate EmployeeServiceChargeAmount In EmployeesServiceChargeAmounts
                               Into TC = Sum(EmployeeServiceChargeAmount.SCAmount * CurrenciesExchangeRates.Where(
                                   Function(CurrencyExchangeRate) CurrencyExchangeRate.CurrencyCode = EmployeeServiceChargeAmount.CurrencyCode).First().ExchangeRate /
                                    PayrollMonthMasterCurrencyExchangeRate)

        ' The comparison is strict, so a total exactly equal to the month's amount is accepted.
        If TotalServiceChargeAmount > PayrollMonth.SCAmount Then
            Throw New Daltedex.Entities.Extensions.TotalServiceChargeExceedPayrollMonthServiceChargeAmountException()
        End If

    End Sub

    ''' <summary>
    ''' Returns the first rule for the cluster and property whose band contains the salary, with the
    ''' start inclusive and the end exclusive. With bands 0–1000 and 1000–2000, a salary of 1000
    ''' matches the second band. No match returns Nothing. If bands overlap, the rule returned
    ''' depends on the order the query yields, since no ordering is applied.
    ''' </summary>
    Private Function GetEmployeeServiceChargePointsRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeBasicSalary As Decimal) As Daltedex.Entities.SCPointRule
        Dim SCPointRules As IQueryable(Of Daltedex.Entities.SCPointRule)
        Dim EmployeeServiceChargePointRule As Daltedex.Entities.SCPointRule
        Dim MyST As Daltedex.Interfaces.ST.IST = GetST()

        SCPointRules = MyST.GetServiceChargePointRules(ClusterCode, PropertyCode)

        EmployeeServiceChargePointRule = (From SCPointRule In SCPointRules
                                               Where SCPointRule.StartBasicSalary <= EmployeeBasicSalary _
                                                   AndAlso (SCPointRule.EndBasicSalary > EmployeeBasicSalary)).FirstOrDefault()

        Return EmployeeServiceChargePointRule
    End Function

#End Region


End Class
End Namespace
