Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.HR

    Partial Public Class HR

        ''' <summary>
        ''' The employee's payroll vacation record of one vacation type and pay month (its
        ''' CloseBalance is the balance the month closed with), or Nothing, as the Bayan line's
        ''' HR has it (HRManager.InsertAndValidateVacation.vb); more than one match throws.
        ''' </summary>
        Private Function GetMonthlyPayrollVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationTypeCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String) As MonthlyPayrollVacation
            Return New MonthlyPayrollVacationPrst(DataContext).GetAll.Where(
                Function(V) V.ClusterCode = ClusterCode AndAlso V.PropertyCode = PropertyCode AndAlso V.VacationTypeCode = VacationTypeCode AndAlso
                            V.EmployeeNumber = EmployeeNumber AndAlso V.PayMonth = PayMonth).SingleOrDefault
        End Function

        ''' <summary>
        ''' The balance of one vacation type as of the current payroll month: every entry up to the
        ''' month's end, from the last closed month's closing balance on (the year-end credit of HR.VacationInsertAndBalances).
        ''' </summary>
        Private Function GetCalculatedVacationCurrentBalance(ByVal Employee As Employee, ByVal VacationTypeCode As String, ByVal CurrentPayrollMonth As PayrollMonth) As Decimal
            Return GetEmployeeVacationBalanceBefore(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, VacationTypeCode, CurrentPayrollMonth.EndDate.Date.AddDays(1))
        End Function

    End Class

End Namespace
