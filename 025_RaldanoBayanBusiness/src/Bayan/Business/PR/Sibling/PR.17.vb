' The Bayan PR's own helpers that the first commit's Bayan files call and do not hold, following the
' Daltedex line's PR (PR.17.vb) in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Entities.Extensions.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports System.Transactions

Namespace Bayan.Business.PR

    Partial Public Class PR

        Private Function GetSocialSecurityDeductionDays(MonthDaysModeCode As String, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll) As Decimal
            ' Mode "4" uses the payroll's own day count; every other mode uses calendar days.
            Dim MonthDays As Decimal = If(MonthDaysModeCode = "4", EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault, CDec(PayrollMonth.MonthCalendarDays))
            ' Social security days are capped at the month's days. For example, 32 days in a
            ' 30-day month gives 30.
            Return If(EmployeeMonthlyPayroll.SSDays.GetValueOrDefault < MonthDays, EmployeeMonthlyPayroll.SSDays.GetValueOrDefault, MonthDays)
        End Function
        Private Sub RecalculateEmployeeSocialSecuritySalary(Employee As Employee, PayrollMonth As PayrollMonth, EmployeeMonthlyPayroll As MonthlyPayroll, SocialSecuritySetup As SocialSecuritySetup, PayrollSetup As PayrollSetup, ServiceChargeSetup As ServiceChargeSetup, BonusSalarySetup As BonusSalarySetup, Commit As Boolean)
            Try
                Dim NewSocialSecuritySalary As Decimal = GetEmployeeCalculatedSocialSecuritySalary(Employee, PayrollMonth, EmployeeMonthlyPayroll, SocialSecuritySetup, PayrollSetup, ServiceChargeSetup, BonusSalarySetup, Employee.SSMember)
                UpdateEmployeeSocialSecuritySalary(Employee, NewSocialSecuritySalary, Commit)
            Catch ex As Exception
                ' The inner exception's message is preferred when there is one.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("RecalculateEmployeeSocialSecuritySalary").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

        Private Sub UpdateEmployeeSocialSecuritySalary(Employee As Employee, SocialSecuritySalary As Decimal, Commit As Boolean)
            Dim ssss As SocialSecuritySetup = GetST().GetSocialSecuritySetup(Employee.ClusterCode, Employee.PropertyCode)

            ' The setup here is re-read for the employee's cluster and property and rounds half
            ' away from zero. For example, 12.345 becomes 12.35 at 2 decimals.
            Employee.SSSalary = Math.Round(SocialSecuritySalary, ssss.SalaryRoundingDecimals, MidpointRounding.AwayFromZero)
            SaveChanges(Commit)
        End Sub

    End Class

End Namespace
