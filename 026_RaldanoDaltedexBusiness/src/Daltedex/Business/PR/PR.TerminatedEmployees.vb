Imports Raldano.Daltedex.Entities
Imports CalculationViews = Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation

Namespace Daltedex.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The calculation list of the terminated employees (PRCalculationEmployeeManagement): one
        ''' row per employee, in employee-number order, with the employee's names, state, currency
        ''' and termination date, and the figures of the employee's payroll row of the month where
        ''' there is one (zero and not calculated where there is none).
        ''' </summary>
        Private Function CreateTerminatedCalculationEmployeesView(ByVal Employees As IQueryable(Of Employee), ByVal ClusterCode As String, ByVal PropertyCode As String,
                                                                  ByVal PayMonth As String) As List(Of CalculationViews.Employee.MainDetails)
            ' The list is filled in memory and returned whole, one entry per employee of the given
            ' query; an empty query gives an empty list.
            Dim Result As New List(Of CalculationViews.Employee.MainDetails)
            ' ToList reads the employees before sorting, so the ordering by EmployeeNumber and the
            ' payroll lookup below both run in memory, one employee at a time.
            For Each Employee In Employees.ToList.OrderBy(Function(E) E.EmployeeNumber)
                ' This is one lookup per employee. Nothing means the month has no payroll row for
                ' the employee, and that case picks every fallback below.
                Dim Payroll As MonthlyPayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, Employee.EmployeeNumber)
                ' The payroll's currency wins over the employee's. When both are Nothing,
                ' CurrencyCode below falls back to Employee.CurrencyCode and both currency names
                ' stay Nothing.
                Dim Currency As Currency = If(Payroll IsNot Nothing AndAlso Payroll.Currency IsNot Nothing, Payroll.Currency, Employee.Currency)
                ' When a payroll row exists, its values are used even if they are null. For
                ' example, a payroll row with UnitID Nothing gives UnitID 0, not the employee's
                ' unit. Without a payroll row, only BasicSalary falls back to the employee, using
                ' CurrentBasicSalary; every other amount is 0, and SuspendSalary and Calculated
                ' are False. So an employee with no row and a CurrentBasicSalary of 1500 shows
                ' BasicSalary 1500, GrossSalary 0, NetSalary 0 and Calculated False.
                Result.Add(New CalculationViews.Employee.MainDetails With {
                    .ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = Employee.EmployeeNumber,
                    .EmployeeShortName = Employee.EmployeeShortName, .EmployeeStandardName = Employee.EmployeeStandardName,
                    .EmployeeFullName = Employee.EmployeeFullName, .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                    .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                    .EmployeeStateCode = Employee.EmployeeStateCode, .UnitID = If(Payroll IsNot Nothing, Payroll.UnitID, Employee.UnitID).GetValueOrDefault,
                    .CurrencyCode = If(Currency IsNot Nothing, Currency.CurrencyCode, Employee.CurrencyCode),
                    .CurrencyName = If(Currency IsNot Nothing, Currency.CurrencyName, Nothing),
                    .CurrencyNameAlternate = If(Currency IsNot Nothing, Currency.CurrencyNameAlternate, Nothing),
                    .TerminationDate = Employee.TerminationDate,
                    .BasicSalary = If(Payroll IsNot Nothing, Payroll.BasicSalary.GetValueOrDefault, Employee.CurrentBasicSalary.GetValueOrDefault),
                    .SuspendSalary = Payroll IsNot Nothing AndAlso Payroll.SuspendSalary.GetValueOrDefault,
                    .ActualBasicSalary = If(Payroll IsNot Nothing, Payroll.ActualBasicSalary.GetValueOrDefault, 0D),
                    .TotalCashAllowances = If(Payroll IsNot Nothing, Payroll.TotalAllowances.GetValueOrDefault, 0D),
                    .GrossSalary = If(Payroll IsNot Nothing, Payroll.GrossSalary.GetValueOrDefault, 0D),
                    .TotalDeductions = If(Payroll IsNot Nothing, Payroll.TotalDeductions.GetValueOrDefault, 0D),
                    .NetSalary = If(Payroll IsNot Nothing, Payroll.NetSalary.GetValueOrDefault, 0D),
                    .Notes = If(Payroll IsNot Nothing, Payroll.Notes, Nothing),
                    .Calculated = Payroll IsNot Nothing AndAlso Payroll.Calculated.GetValueOrDefault})
            Next
            ' The order is ascending EmployeeNumber, set by the loop above.
            Return Result
        End Function

    End Class

End Namespace
