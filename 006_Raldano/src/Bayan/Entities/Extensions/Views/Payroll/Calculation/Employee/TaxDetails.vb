' One tax line of an employee's calculation: description, exempt amount and taxable income.
Namespace Bayan.Entities.Extensions.Views.Payroll.Calculation.Employee
Public Class TaxDetails
  Public Property RecordDescription As String
  Public Property ExemptionAmount As Decimal
  Public Property TaxableIncome As Decimal
End Class
End Namespace
