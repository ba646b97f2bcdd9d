Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.PR

    ''' <summary>
    ''' The shorter forms of three PR queries that the first commit's Daltedex PR files call beside
    ''' the longer forms they hold (PR.5, PR.6): a property's tax calculation rows and payroll logs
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

    End Class

End Namespace
