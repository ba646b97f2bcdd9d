' Tags one bank branch with a SessionID string, using the branch's three codes and a BankBranch
' reference.
Namespace Daltedex.Entities
Public Class BankBranchesArray

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property BankBranchCode As String

    Public Property SessionID As String

    Public Overridable Property BankBranch As BankBranch

End Class
End Namespace
