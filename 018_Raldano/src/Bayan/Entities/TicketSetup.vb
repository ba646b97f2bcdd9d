' Holds per-property ticket settings. The constructor sets both flags to False, which restates the
' Boolean default, so a new setup starts with both off.
Namespace Bayan.Entities
Public Class TicketSetup
    Public Sub New()
        UseTicketAccruals = False
        CheckAgainstTicketBalance = False
    End Sub

    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    Public Property UseTicketAccruals() As Boolean
    Public Property CheckAgainstTicketBalance() As Boolean
    Public Overridable Property [Property]() As [Property]
End Class
End Namespace
