' Gives an ExemptionAmount for a rule matched by RuleNumber, marital state and gender; unlike the
' family rule, the amount is a plain Decimal and cannot be Nothing.
Namespace Bayan.Entities
Public Class IncomeTaxPersonalExemption

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property RuleNumber As Integer

    Public Property MaritalStateCode As String

    Public Property GenderCode As String

    Public Property ExemptionAmount As Decimal

    Public Overridable Property [Property] As [Property]

    Public Overridable Property Gender As Gender

    Public Overridable Property MaritalState As MaritalState

End Class
End Namespace
