Namespace Daltedex.Entities
''' <summary>
''' An allowance that a dependant entitles the employee to (EmployeeDependant.EmployeeDependantSalaryAllowances,
''' read by PR.IncomeTaxPersonalExemptions): no store table holds it, so the list is kept in memory.
''' </summary>
Public Class EmployeeDependantSalaryAllowance
    Public Property AllowanceCode As String
End Class
End Namespace
