' Pairs a SalaryAmount with an ExemptionPercent under one numbered rule of a property.
Namespace Bayan.Entities
Public Class IncomeTaxSalaryExemption

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property RuleNumber As Integer

    Public Property SalaryAmount As Decimal

    Public Property ExemptionPercent As Decimal

    Public Overridable Property [Property] As [Property]

End Class
End Namespace
