' Keeps each employee's monthly payroll row and current basic salary in step with a payroll month.
' Current basic salary is rebuilt from the start salary plus the sum of movement increases dated
' within a window that the payroll setup chooses. The preparation methods look up the
' MonthlyPayroll row by cluster, property, pay month and employee number, then insert it when
' missing or, for calculation, update it. Batch methods call the single-employee methods with
' Commit False and then call SaveChanges(Commit) once, and failures are rethrown as
' PayrollCalculationException.
Imports System.Data.Entity
Imports System.Data.SqlClient
Imports System.Transactions

Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.HR

Namespace Bayan.Business.PR

   Partial Public Class PR
      Inherits Global.Raldano.Bayan.Base.BusinessManagerBase

#Region "Helper Methods"

      ''' <summary>
      ''' Reads the payroll setup once for the month's cluster and property and applies its
      ''' mid-month flag to every employee in the list.
      ''' </summary>
      Private Sub RecalculateEmployeesCurrenctBasicSalary(ByVal PayrollMonth As PayrollMonth, ByVal Employees As List(Of Employee), ByVal Commit As Boolean)
         Dim ps = GetST().GetPayrollSetup(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode)

         For Each currentEmployee In Employees
            ' Passing False stops each employee from saving on its own, so the single SaveChanges
            ' below covers the whole list.
            RecalculateEmployeeCurrentBasicSalary(currentEmployee, PayrollMonth, ps.ApplyMidMonthIncreaseToBasicSalary, False)
         Next

         SaveChanges(Commit)
      End Sub

      Public Sub RecalculateEmployeeCurrentBasicSalary(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal ApplyMidMonthIncreaseToBasicSalary As Boolean, ByVal Commit As Boolean)
         Try
            ' For example, a start salary of 1000 with in-range increases of 50 and 25 gives 1075.
            ' With no increases the sum is 0, so the salary falls back to the start salary.
            Employee.CurrentBasicSalary = Employee.StartBasicSalary + GetTotalEmployeeIncreasesUpToPayrollMonth(Employee, PayrollMonth, ApplyMidMonthIncreaseToBasicSalary)

            SaveChanges(Commit)
         Catch ex As Exception
            ' The message carries the inner exception's message when there is one, and otherwise
            ' the exception's own message.
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("RecalculateEmployeeCurrentBasicSalary").LexiconValue,
                                                  If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
         End Try
      End Sub

      Private Function GetTotalEmployeeIncreasesUpToPayrollMonth(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal ApplyMidMonthIncreaseToBasicSalary As Boolean) As Decimal
         ' ToList runs the query before the sum is taken.
         Dim employeeIncreases = GetEmployeeMovementIncreasesUpToPayrollMonth(Employee, PayrollMonth, ApplyMidMonthIncreaseToBasicSalary).ToList()

         Dim total = employeeIncreases.Select(Function(i) i.Increas).Sum

         Return total
      End Function

      Private Function GetEmployeeMovementIncreasesUpToPayrollMonth(ByVal Employe As Employee, ByVal PayrollMonth As PayrollMonth, ByVal ApplyMidMonthIncreaseToBasicSalary As Boolean) As IQueryable(Of EmployeeMovementIncreas)
         ' When the flag is True, an increase starting on any day up to the month's last date
         ' counts this month. Otherwise only increases starting on or before the first date count,
         ' so one starting on the 15th takes effect from the next month.
         Dim pickDateToFilterWith = If(ApplyMidMonthIncreaseToBasicSalary, PayrollMonth.LastDate, PayrollMonth.FirstDate)

         ' The lower bound drops increases dated before the employee's own start date.
         Return GetHR().GetEmployeeMovementIncreases(Employe.ClusterCode, Employe.PropertyCode, Employe.EmployeeNumber).
                        Where(Function(Increase) Increase.StartDate >= Employe.StartDate AndAlso Increase.StartDate <= pickDateToFilterWith)
      End Function

      Public Function GetEmployeeMonthlyPayroll(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As MonthlyPayroll
         ' SingleOrDefault gives Nothing when no row exists and throws when more than one row
         ' matches, so this key combination has to be unique.
         Dim employeePayroll = GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth).
                              Where(Function(MonthlyPayroll) MonthlyPayroll.EmployeeNumber = EmployeeNumber).
                              SingleOrDefault()

         Return employeePayroll
      End Function

      Public Function EmployeeHasMonthlyPayrollInClosedMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Boolean Implements Interfaces.PR.IPR.EmployeeHasMonthlyPayrollInClosedMonth
         Dim foundEmployee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

         Return EmployeeHasMonthlyPayrollInClosedMonth(foundEmployee)
      End Function

      Public Function EmployeeHasMonthlyPayrollInClosedMonth(ByVal Employee As Employee) As Boolean
         ' A payroll month counts as closed when its MainSetup has a non-null ClosedMonthName.
         Dim hasMonthlyPayrollsInClosedMonths = Employee.MonthlyPayrolls.Any(Function(mp) mp.PayrollMonth.MainSetup.ClosedMonthName IsNot Nothing)

         Return hasMonthlyPayrollsInClosedMonths
      End Function

      Private Function GetMonthlyPayrolls(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayroll)
         ' Returns a deferred query. Nothing runs until the caller enumerates it.
         Dim payrollPrst = New MonthlyPayrollPrst(DataContext)
         Dim monthlyPayrollQry = payrollPrst.GetAll().
                                                    Where(Function(MonthlyPayroll) MonthlyPayroll.ClusterCode = ClusterCode AndAlso
                                                                                   MonthlyPayroll.PropertyCode = PropertyCode AndAlso
                                                                                   MonthlyPayroll.PayMonth = PayMonth)

         Return monthlyPayrollQry
      End Function

      '--------------------------------------- Calculated Fileds ----------------------------------------
      Private Function GetCalculatedEmployeeMonthPayrollDays(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth) As Decimal
         Dim payrollDays = PayrollMonth.MonthPayrollDays
         Dim setup = GetST().GetMainSetup(Employee.ClusterCode, Employee.PropertyCode)
         Dim setupPrst = New MainSetupPrst(DataContext)

         ' Takes the MonthDaysModeCode of the first setup row for the employee's cluster and
         ' property. When there is no row the result is Nothing and no days are subtracted.
         Dim daysModeCode = (From o In setupPrst.GetAll()
                             Where o.ClusterCode = Employee.ClusterCode AndAlso o.PropertyCode = Employee.PropertyCode
                             Select o.MonthDaysModeCode).FirstOrDefault()

         ' In mode "4", off days come out of the month's payroll days, with a missing value
         ' treated as 0. For example, 30 days with 4 off days gives 26.
         If daysModeCode = "4" Then
            payrollDays -= Employee.OffDaysPerMonth.GetValueOrDefault()
         End If

         Return payrollDays
      End Function

      '---------------------------------------- Prepare ----------------------------------------
      Friend Sub PrepareEmployeeMonthlyPayrollForSheets(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean)
         Dim employeePayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)

         ' Only a missing row is inserted. An existing row is left untouched, unlike the
         ' calculation path, which updates it.
         If employeePayroll Is Nothing Then InsertMonthlyPayrollForSheets(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, Commit)
      End Sub

      Private Sub PrepareEmployeesMonthlyPayrollForCalculation(ByVal PayrollMonth As PayrollMonth, ByVal Employees As List(Of Employee), ByVal Commit As Boolean)
         Try
            ' Turning off Entity Framework's automatic change detection avoids rescanning every
            ' tracked entity on each query inside the loop.
            DataContext.Configuration.AutoDetectChangesEnabled = False

            For i As Integer = 0 To Employees.Count - 1
               PrepareEmployeeMonthlyPayrollForCalculation(Employees(i), PayrollMonth, False)
            Next

            ' Detection is turned back on before saving so the changes made in the loop are picked
            ' up by SaveChanges.
            DataContext.Configuration.AutoDetectChangesEnabled = True

            SaveChanges(Commit)
         Catch ex As Exception
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("PrepareEmployeeMonthlyPayrollForCalculation").LexiconValue,
                                                  If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
         Finally
            ' This restores detection even when an employee fails, so the shared context is not
            ' left with detection off.
            DataContext.Configuration.AutoDetectChangesEnabled = True
         End Try
      End Sub

      Private Sub PrepareEmployeeMonthlyPayrollForCalculation(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal Commit As Boolean)
         Try
            ' This acts as an upsert: the row is inserted when missing and updated when it already
            ' exists.
            Dim employeePayroll = GetEmployeeMonthlyPayroll(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.EmployeeNumber)

            If employeePayroll Is Nothing Then
               InsertMonthlyPayrollForCalculation(Employee, PayrollMonth, Commit)
            Else
               UpdateMonthlyPayrollForCalculation(employeePayroll, Commit)
            End If
         Catch ex As Exception
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("PrepareEmployeeMonthlyPayrollForCalculation").LexiconValue,
                                                  If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
         End Try
      End Sub

#End Region

   End Class

End Namespace
