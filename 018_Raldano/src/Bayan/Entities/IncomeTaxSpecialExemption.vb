' A named special income tax exemption defined per cluster and property, with an alternate name,
' an optional maximum amount and the employee exemption rows that point to it.
Namespace Bayan.Entities
Public Class IncomeTaxSpecialExemption

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property ExemptionID As Integer

    Public Property ExemptionName As String

    Public Property ExemptionNameAlternate As String

    ''' <summary>
    ''' Nothing here means no maximum amount is stored for the exemption.
    ''' </summary>
    Public Property MaximumExemptionAmount As Nullable(Of Decimal)

    Public Overridable Property EmployeeIncomeTaxSpecialExemptions As ICollection(Of EmployeeIncomeTaxSpecialExemption) = New HashSet(Of EmployeeIncomeTaxSpecialExemption)

    Public Overridable Property [Property] As [Property]

End Class
End Namespace
