' Names a bank for a property, tied to an ExternalInterface through InterfaceCode. It owns its
' BankBranches, which start as an empty set.
Namespace Daltedex.Entities
Public Class Bank

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property BankCode As String

    Public Property BankName As String

    Public Property BankNameAlternate As String

    Public Property InterfaceCode As String

    Public Overridable Property BankBranches As ICollection(Of BankBranch) = New HashSet(Of BankBranch)

    Public Overridable Property ExternalInterface As ExternalInterface

    Public Overridable Property [Property] As [Property]

End Class
End Namespace
