' Holds one employee's recurring deduction for payroll calculation: its code and amount, an
' optional start and end date, and dependant details kept as a count and a string.
Namespace Bayan.Entities.Extensions.Views.Payroll.Calculation
Public Class EmployeeRecurringDeduction
  Public Property ClusterCode As String
  Public Property PropertyCode As String
  Public Property EmployeeNumber As String
  Public Property DeductionCode As String
  Public Property DeductionAmount As Decimal
  Public Property StartDate As Date?
  Public Property EndDate As Date?
  Public Property DependantCount As Integer
  Public Property IsSchoolingAllowance As Boolean
  Public Property IncludedDependants As String
End Class
End Namespace
