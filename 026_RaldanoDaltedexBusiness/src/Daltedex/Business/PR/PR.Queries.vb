Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.PR

    ''' <summary>
    ''' The shorter forms of three PR queries that 003's Daltedex PR files call beside
    ''' the longer forms they hold (PR.MonthlyPayrollDetailsViews, PR.EmployeeDays): a property's tax calculation rows and payroll logs
    ''' of every month, and one employee's tax calculation rows of a month.
    ''' </summary>
    Partial Public Class PR

        Private Function GetMonthlyPayrollTaxCalculation(ClusterCode As String, PropertyCode As String) As IQueryable(Of MonthlyPayrollTaxCalculation)
            Return From A In New MonthlyPayrollTaxCalculationPrst(DataContext).GetAll
                   Where A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode
        End Function

        Private Function GetEmployeeMonthlyPayrollTaxCalculation(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As IQueryable(Of MonthlyPayrollTaxCalculation)
            Return GetMonthlyPayrollTaxCalculation(ClusterCode, PropertyCode, PayMonth).Where(Function(Tax) Tax.EmployeeNumber = EmployeeNumber)
        End Function

        Private Function GetPayrollLog(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.PayrollLog)
            Return DataContext.Set(Of Entities.PayrollLog)().Where(Function(PayrollLog) PayrollLog.ClusterCode = ClusterCode AndAlso PayrollLog.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' All the property's recurring allowances, of either type (GetRecurringAllowances, PR.PayrollVacations,
        ''' narrows them by type).
        ''' </summary>
        Private Function GetRecurringAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Allowance)
            Return GetST().GetAllowances(ClusterCode, PropertyCode).Where(Function(A) A.Recurring = True)
        End Function

        ''' <summary>
        ''' The employees a payroll calculation of the month covers (PR.ServiceChargeAmounts), for the month named by
        ''' its key.
        ''' </summary>
        Private Function GetPayrollCalculationEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of Employee)
            Return GetPayrollCalculationEmployees(GetPayrollMonth(ClusterCode, PropertyCode, PayMonth))
        End Function


    End Class

End Namespace
