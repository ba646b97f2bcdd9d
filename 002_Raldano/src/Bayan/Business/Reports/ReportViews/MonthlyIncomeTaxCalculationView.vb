' Adds a numbered record line with its description, exemption amount and taxable income to
' EmployeeView.
Namespace Bayan.Business.Reports.ReportViews
Public Class MonthlyIncomeTaxCalculationView
    Inherits EmployeeView
    Property RecordNumber As Integer
    Property RecordDescription As String
    Property ExemptionAmount As Decimal
    Property TaxableIncome As Decimal
End Class
End Namespace
