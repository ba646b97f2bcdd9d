' Describes one hire source under a cluster and property and lists the employees that came from
' it.
Namespace Daltedex.Entities
Partial Public Class HireSource

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property HireSourceCode As String
    Public Property HireSourceName As String
    Public Property HireSourceNameAlternate As String

    Public Overridable Property Employees() As ICollection(Of Employee) = New HashSet(Of Employee)

    Public Overridable Property [Property] As [Property]

End Class
End Namespace
