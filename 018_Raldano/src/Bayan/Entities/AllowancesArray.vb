' Ties one Allowance, by cluster, property and allowance code, to a SessionID string.
Namespace Bayan.Entities
Public Class AllowancesArray
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property AllowanceCode As String
    Public Property SessionID As String

    Public Overridable Property Allowance As Allowance

End Class
End Namespace
