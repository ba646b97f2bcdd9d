' Bayan PR helpers for the employee's actual fixed service charge amount and service charge points, which the
' other Bayan PR files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants

Namespace Bayan.Business.PR

    Partial Public Class PR

    ''' <summary>
    ''' Returns the fixed service charge amount for the month. When the employee was hired in a
    ''' closed month, it returns the sum over every retroactive month plus the current one.
    ''' Allowance days come back through AllowanceDays, summed in the same way.
    ''' </summary>
    Private Function GetEmployeeActualFixedServiceChargeAmount(ByVal Employee As Entities.Employee,
                                                          ByVal PayrollMonth As Entities.PayrollMonth,
                                                          ByVal EmployeeHiredInClosedMonth As Boolean,
                                                          ByVal EmployeeHiredInClosedMonthRetroactiveMonths As List(Of Entities.PayrollMonth),
                                                          ByVal MonthDaysModeCode As String,
                                                          ByVal AccruedVacationsOnOffDaysPaid As Boolean,
                                                          ByVal PayrollCalculationMode As PayrollCalculationModes,
                                                          ByVal MasterCurrencyCode As String,
                                                          ByVal MasterCurrencyExchangeRate As Decimal,
                                                          ByVal ServiceChargeSetup As Entities.ServiceChargeSetup,
                                                          ByVal ServiceChargeAllowance As Entities.Allowance,
                                                          ByRef AllowanceDays As Decimal) As Decimal

      ' Starting from 0 makes the retroactive loop a plain sum. It also means an empty path
      ' returns 0 days and 0 amount.
      GetEmployeeActualFixedServiceChargeAmount = 0
      AllowanceDays = 0

      If EmployeeHiredInClosedMonth = True Then
        ' Add current PayrollMonth
        If EmployeeHiredInClosedMonthRetroactiveMonths.Contains(PayrollMonth) = False Then
          ' The caller's list is changed here, and the same list reaches the points function. The
          ' Contains check keeps the current month from being summed twice when both functions
          ' run.
          EmployeeHiredInClosedMonthRetroactiveMonths.Add(PayrollMonth)
        End If

        Dim RetroactiveAllowanceDays As Decimal = 0
        ' Each month is valued at its own master exchange rate, which replaces the parameter
        ' passed in. The per-month days are reset before each call because the callee returns them
        ' ByRef.
        For Each RetroactivePayrollMonth As Entities.PayrollMonth In EmployeeHiredInClosedMonthRetroactiveMonths
          ' Set MasterCurrencyExchangeRate
          MasterCurrencyExchangeRate = GetST.GetExchangeRateByMonth(PayrollMonth.ClusterCode, RetroactivePayrollMonth.PropertyCode,
                                                                    RetroactivePayrollMonth.PayMonth, MasterCurrencyCode)
          ' Add Monthly value
          RetroactiveAllowanceDays = 0
          GetEmployeeActualFixedServiceChargeAmount += GetEmployeeActualFixedServiceChargeAmountByPayrollMonth(Employee, RetroactivePayrollMonth, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid,
                                                                                                                PayrollCalculationMode, MasterCurrencyExchangeRate,
                                                                                                                ServiceChargeSetup, ServiceChargeAllowance, RetroactiveAllowanceDays)
          ' Aggregate Allowance Days
          AllowanceDays += RetroactiveAllowanceDays
        Next ' Retroactive payroll month
      Else
        ' Normal Payroll Calculation
        GetEmployeeActualFixedServiceChargeAmount = GetEmployeeActualFixedServiceChargeAmountByPayrollMonth(Employee, PayrollMonth, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid,
                                                                                                            PayrollCalculationMode, MasterCurrencyExchangeRate,
                                                                                                            ServiceChargeSetup, ServiceChargeAllowance, AllowanceDays)
      End If
    End Function
    ''' <summary>
    ''' Returns the prorated service charge points for the month, summed over the retroactive months
    ''' when the employee was hired in a closed month. Allowance days come back through
    ''' AllowanceDays.
    ''' </summary>
    Private Function GetEmployeeActualServiceChargePoints(ByVal Employee As Entities.Employee,
                                                      ByVal PayrollMonth As Entities.PayrollMonth,
                                                      ByVal EmployeeHiredInClosedMonth As Boolean,
                                                      ByVal EmployeeHiredInClosedMonthRetroactiveMonths As List(Of Entities.PayrollMonth),
                                                      ByVal MonthDaysModeCode As String,
                                                      ByVal AccruedVacationsOnOffDaysPaid As Boolean,
                                                      ByVal PayrollCalculationMode As PayrollCalculationModes,
                                                      ByVal MasterCurrencyCode As String,
                                                      ByVal MasterCurrencyExchangeRate As Decimal,
                                                      ByVal ServiceChargeSetup As Entities.ServiceChargeSetup,
                                                      ByVal ServiceChargeAllowance As Entities.Allowance,
                                                      ByRef AllowanceDays As Decimal) As Decimal

      ' The current month's basic salary is used for every retroactive month. Only the exchange
      ' rates change from month to month.
      Dim MonthlyPayroll As Entities.MonthlyPayroll = GetEmployeeMonthlyPayroll(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.EmployeeNumber)
      Dim MonthlyPayrollCurrencyExchangeRate As Decimal
      Dim ActualSCPoints As Decimal = 0

      AllowanceDays = 0

      If EmployeeHiredInClosedMonth = True Then
        ' Add current PayrollMonth
        If EmployeeHiredInClosedMonthRetroactiveMonths.Contains(PayrollMonth) = False Then
          EmployeeHiredInClosedMonthRetroactiveMonths.Add(PayrollMonth)
        End If

        Dim RetroactiveAllowanceDays As Decimal = 0
        ' Each retroactive month supplies both its master rate and its rate for the employee's
        ' currency. These convert the current basic salary for the point rule lookup.
        For Each RetroactivePayrollMonth As Entities.PayrollMonth In EmployeeHiredInClosedMonthRetroactiveMonths
          ' Set MasterCurrencyExchangeRate
          MasterCurrencyExchangeRate = GetST.GetExchangeRateByMonth(PayrollMonth.ClusterCode, RetroactivePayrollMonth.PropertyCode,
                                                                    RetroactivePayrollMonth.PayMonth, MasterCurrencyCode)
          ' Set Actual MonthlyPayrollCurrencyExchangeRate
          MonthlyPayrollCurrencyExchangeRate = GetST.GetExchangeRateByMonth(PayrollMonth.ClusterCode, RetroactivePayrollMonth.PropertyCode,
                                                                            RetroactivePayrollMonth.PayMonth, Employee.CurrencyCode)
          ' Add Monthly value
          RetroactiveAllowanceDays = 0
          ' The per-month points are added to the running total. The days are reset before each
          ' call and summed after it.
          ActualSCPoints += GetEmployeeActualServiceChargePointsByPayrollMonth(Employee,
                                                                               RetroactivePayrollMonth,
                                                                               MonthDaysModeCode,
                                                                               AccruedVacationsOnOffDaysPaid,
                                                                               PayrollCalculationMode,
                                                                               MasterCurrencyExchangeRate,
                                                                               ServiceChargeSetup,
                                                                               ServiceChargeAllowance,
                                                                               MonthlyPayroll.BasicSalary.GetValueOrDefault,
                                                                               MonthlyPayrollCurrencyExchangeRate,
                                                                               RetroactiveAllowanceDays)
          ' Aggregate Allowance Days
          AllowanceDays += RetroactiveAllowanceDays
        Next ' Retroactive payroll month
      Else
        ' Normal Payroll Calculation
        Return GetEmployeeActualServiceChargePointsByPayrollMonth(Employee,
                                                                  PayrollMonth,
                                                                  MonthDaysModeCode,
                                                                  AccruedVacationsOnOffDaysPaid,
                                                                  PayrollCalculationMode,
                                                                  MasterCurrencyExchangeRate,
                                                                  ServiceChargeSetup,
                                                                  ServiceChargeAllowance,
                                                                  MonthlyPayroll.BasicSalary.GetValueOrDefault,
                                                                  MonthlyPayroll.ExchangeRate.GetValueOrDefault,
                                                                  AllowanceDays)
      End If

      Return ActualSCPoints
    End Function
    ''' <summary>
    ''' Sums TotalAmount of the month's allowance rows that carry the service charge allowance code
    ''' and belong to a terminated monthly payroll. With no such rows the sum is null, and
    ''' GetValueOrDefault turns it into 0.
    ''' </summary>
    Private Function GetTotalTerminationServiceChargeAmount(ByVal PayrollMonth As Entities.PayrollMonth,
                                                            ByVal ServiceChargeAllowance As Entities.Allowance) As Decimal
      Dim MonthlyPayrollAllowances As IQueryable(Of Entities.MonthlyPayrollAllowance)

      GetTotalTerminationServiceChargeAmount = 0

      MonthlyPayrollAllowances = GetMonthlyPayrollAllowances(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, PayrollMonth.PayMonth).
                          Where(Function(x) x.AllowanceCode = ServiceChargeAllowance.AllowanceCode AndAlso x.MonthlyPayroll.Terminated = True)

      Return MonthlyPayrollAllowances.Sum(Function(x) x.TotalAmount).GetValueOrDefault
    End Function

    ''' <summary>
    ''' Returns one month's fixed service charge amount, with the allowance days set ByRef. The
    ''' amount is 0 when the setup is missing, when the minimum months or minimum paid days are not
    ''' met, or when the computed amount is not positive.
    ''' </summary>
    Private Function GetEmployeeActualFixedServiceChargeAmountByPayrollMonth(ByVal Employee As Entities.Employee,
                                                                             ByVal PayrollMonth As Entities.PayrollMonth,
                                                                             ByVal MonthDaysModeCode As String,
                                                                             ByVal AccruedVacationsOnOffDaysPaid As Boolean,
                                                                             ByVal PayrollCalculationMode As PayrollCalculationModes,
                                                                             ByVal MasterCurrencyExchangeRate As Decimal,
                                                                             ByVal ServiceChargeSetup As Entities.ServiceChargeSetup,
                                                                             ByVal ServiceChargeAllowance As Entities.Allowance,
                                                                             ByRef AllowanceDays As Decimal) As Decimal

      Dim VacationEndDate As Date
      Dim VacationStartDate As Date
      Dim EmployeeMonthlyPayroll As Entities.MonthlyPayroll
      Dim EmployeeMonthlyExchangeRate As Decimal
      Dim EmployeeCurrencyDecimals As Integer
      Dim AllowanceAmount As Decimal

      ' SingleOrDefault throws if the employee has more than one monthly payroll for this pay
      ' month and property.
      EmployeeMonthlyPayroll = Employee.MonthlyPayrolls.
                                  SingleOrDefault(Function(x) x.PayrollMonth.PayMonth = PayrollMonth.PayMonth AndAlso
                                                              x.PayrollMonth.PropertyCode = PayrollMonth.PropertyCode)
      ' Get Employee monthly exchange rate for specific payroll month
      EmployeeMonthlyExchangeRate = EmployeeMonthlyPayroll.ExchangeRate
      EmployeeCurrencyDecimals = EmployeeMonthlyPayroll.Currency.CurrencyDecimals

      Dim DefaultSCAmount As Decimal
      Dim SCAmount As Decimal

      ' Get defaut service charge amount converted to subsidiary currency
      DefaultSCAmount = (Employee.SCAmount.GetValueOrDefault * EmployeeMonthlyExchangeRate) / MasterCurrencyExchangeRate

      ' AndAlso binds tighter than OrElse, so a missing setup short-circuits first. Otherwise the
      ' amount is 0 when MinimumMonths is positive and the start date plus those months falls
      ' after the month's first date. With MinimumMonths 3, the start date plus three months must
      ' not be later than the month's first day.
      If ServiceChargeSetup Is Nothing OrElse ServiceChargeSetup.MinimumMonths > 0 AndAlso
         DateAdd(DateInterval.Month, ServiceChargeSetup.MinimumMonths.GetValueOrDefault, Employee.StartDate) > PayrollMonth.FirstDate Then
        SCAmount = 0
      Else
        ' Special treatment if the allowance days version setup is based on allowance days not equal to paid days
        If ServiceChargeSetup.AllowanceMinimumDays > 0 AndAlso
           EmployeeMonthlyPayroll.PaidDays.GetValueOrDefault < ServiceChargeSetup.AllowanceMinimumDays Then
          SCAmount = 0
        Else
          GetHR.GetEmployeeMonthVacationPeriod(Employee, PayrollMonth, VacationStartDate, VacationEndDate)

          ' Get allowance days
          AllowanceDays = GetEmployeeAllowanceDaysByPayrollMonth(Employee, PayrollMonth, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid,
                                                                 ServiceChargeAllowance, PayrollMonth.FirstDate, PayrollMonth.LastDate, False)
          ' Get actual service charge amount
          If ServiceChargeSetup.FixedAmountAffectedByVacations = False Then
            AllowanceAmount = Math.Round(DefaultSCAmount, EmployeeCurrencyDecimals)
          Else
            Dim ActualPayrollMonthDays As Decimal = GetCalculatedEmployeeMonthPayrollDays(Employee, PayrollMonth)
            AllowanceAmount = GetST.GetCalculatedAmount(PayrollCalculationMode, AllowanceDays, DefaultSCAmount,
                                                        PayrollMonth.MonthCalendarDays, EmployeeMonthlyPayroll.MonthPayrollDays, True, EmployeeCurrencyDecimals)
          End If
          ' A zero or negative result is returned as 0.
          If AllowanceAmount > 0 Then
            Return AllowanceAmount
          Else
            SCAmount = 0
          End If
        End If
      End If

      Return SCAmount
    End Function

    ''' <summary>
    ''' Returns one month's service charge points prorated by allowance days, rounded to 4 decimals,
    ''' and sets AllowanceDays ByRef. Points are 0 when the setup is missing, the minimum months or
    ''' minimum days are not met, no salary rule matches, or FixedSCAmount is True.
    ''' </summary>
    Private Function GetEmployeeActualServiceChargePointsByPayrollMonth(ByVal Employee As Entities.Employee,
                                                                        ByVal PayrollMonth As Entities.PayrollMonth,
                                                                        ByVal MonthDaysModeCode As String,
                                                                        ByVal AccruedVacationsOnOffDaysPaid As Boolean,
                                                                        ByVal PayrollCalculationMode As PayrollCalculationModes,
                                                                        ByVal MasterCurrencyExchangeRate As Decimal,
                                                                        ByVal ServiceChargeSetup As Entities.ServiceChargeSetup,
                                                                        ByVal ServiceChargeAllowance As Entities.Allowance,
                                                                        ByVal EmployeeMonthlyBasicSalary As Decimal,
                                                                        ByVal MonthlyExchangeRate As Decimal,
                                                                        ByRef AllowanceDays As Decimal) As Decimal

      Dim EmployeeCurrencyDecimals As Integer = Employee.Currency.CurrencyDecimals
      Dim EmployeeSCPoints As Decimal
      Dim MasterCurrencyDecimals As Integer
      Dim SCPoints As Decimal
      Dim SCPointsByActualExchangeRate As Decimal
      Dim PayrollSetup As Entities.PayrollSetup

      If ServiceChargeSetup Is Nothing OrElse ServiceChargeSetup.MinimumMonths > 0 AndAlso
           DateAdd(DateInterval.Month, ServiceChargeSetup.MinimumMonths.GetValueOrDefault, Employee.StartDate) > PayrollMonth.FirstDate Then
        SCPoints = 0
      Else
        ' Special treatment if the allowance days version setup is based on allowance days not equal to paid days
        If ServiceChargeSetup.AllowanceMinimumDays > 0 Then
          Dim EmployeeTotalDays As Decimal
          Dim EmployeeVacationDaysOnClosedMonth As Decimal
          Dim EmployeePaidVacationDaysOnCurrentMonth As Decimal
          Dim EmployeeUnpaidVacationDaysOnCurrentMonth As Decimal
          Dim EmployeeMonthlyAllowanceDays As Decimal

          EmployeeTotalDays = GetHR.GetEmployeeTotalDaysByPayrollMonth(Employee, PayrollMonth, PayrollMonth.FirstDate, PayrollMonth.LastDate, True)
          EmployeeVacationDaysOnClosedMonth = GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, PayrollMonth, PayrollCalculationVacationModes.OnClosedMonth, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid)
          EmployeePaidVacationDaysOnCurrentMonth = GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, PayrollMonth, PayrollCalculationVacationModes.PaidOnCurrentMonth, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid)
          EmployeeUnpaidVacationDaysOnCurrentMonth = GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, PayrollMonth, PayrollCalculationVacationModes.UnpaidOnCurrentMonth, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid)

          ' The count is total days minus vacation days counted on the closed month. Only when
          ' MonthDaysModeCode is "4" are the paid and unpaid vacation days of the current month
          ' added back. Example: 30 total days, 5 closed-month days and 2 plus 1 current-month
          ' days give 25, or 28 in mode "4".
          EmployeeMonthlyAllowanceDays = (EmployeeTotalDays - EmployeeVacationDaysOnClosedMonth) + If(MonthDaysModeCode = "4", EmployeePaidVacationDaysOnCurrentMonth + EmployeeUnpaidVacationDaysOnCurrentMonth, 0)

          If EmployeeMonthlyAllowanceDays < ServiceChargeSetup.AllowanceMinimumDays Then
            ' An early return leaves AllowanceDays as the caller passed it; the retroactive loop
            ' passes 0.
            Return 0
          End If
        End If

        ' Get Employee SC points based on salary
        ' Employee sc points defined at employee level will override sc points rule
        ' For this reason, system should get employee sc points from its master setup not its allowance master
        PayrollSetup = GetST.GetPayrollSetup(Employee.ClusterCode, Employee.PropertyCode)
        ' The master currency decimals round the converted salary used for the rule lookup.
        MasterCurrencyDecimals = GetST.GetCurrency(PayrollSetup.MasterCurrencyCode).CurrencyDecimals

        ' Points by salary does not affect points by employee defined points
        If ServiceChargeSetup.PointsBySalary = False Then
          EmployeeSCPoints = Employee.SCPoints
        Else
          Dim EmployeeMonthlyBasicSalaryBySubsidiaryCurrencyExchangeRate As Decimal
          Dim SCPointsRule As Entities.SCPointRule

          ' The salary is converted to master currency and rounded away from zero. Example:
          ' 1234.567 at rate 1 over master rate 1 with 2 decimals gives 1234.57, which is then
          ' matched against the rule bands.
          EmployeeMonthlyBasicSalaryBySubsidiaryCurrencyExchangeRate = Math.Round((EmployeeMonthlyBasicSalary * MonthlyExchangeRate) / MasterCurrencyExchangeRate, MasterCurrencyDecimals, MidpointRounding.AwayFromZero)

          SCPointsRule = GetEmployeeServiceChargePointsRule(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, EmployeeMonthlyBasicSalaryBySubsidiaryCurrencyExchangeRate)
          If Not SCPointsRule Is Nothing Then
            EmployeeSCPoints = SCPointsRule.SCPoints
          Else
            EmployeeSCPoints = 0
          End If
        End If

        ' Get allowance days
        If Employee.FixedSCAmount = False Then
          ' Allowance days are counted over the month's first to last date. GetCalculatedAmount
          ' prorates the base points with these days, the month's calendar days and the employee's
          ' calculated month payroll days, rounding to 4 decimals.
          AllowanceDays = GetEmployeeAllowanceDaysByPayrollMonth(Employee, PayrollMonth, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid, ServiceChargeAllowance, PayrollMonth.FirstDate, PayrollMonth.LastDate, False)
          ' Get actual service charge amount
          Dim EmployeeMonthPayrollDays As Decimal = GetCalculatedEmployeeMonthPayrollDays(Employee, PayrollMonth)
          SCPointsByActualExchangeRate = GetST.GetCalculatedAmount(PayrollCalculationMode, AllowanceDays, EmployeeSCPoints, PayrollMonth.MonthCalendarDays, EmployeeMonthPayrollDays, True, 4)
        Else
          ' With a fixed amount, points are 0, so CalculateEmployeeServiceChargeAllowance takes
          ' its fixed route instead.
          SCPointsByActualExchangeRate = 0
        End If
      End If

      Return SCPointsByActualExchangeRate
    End Function

    End Class

End Namespace
