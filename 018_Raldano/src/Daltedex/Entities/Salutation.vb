' A salutation defined once per cluster, with a name and an alternate name; Employees starts empty
' and gathers the employees that use it.
Namespace Daltedex.Entities
Public Class Salutation
    Public Property ClusterCode As String
    Public Property SalutationCode As String
    Public Property SalutationName As String
    Public Property SalutationNameAlternate As String
    Public Overridable Property Employees As ICollection(Of Employee) = New HashSet(Of Employee)
    Public Overridable Property Cluster As Cluster
End Class
End Namespace
