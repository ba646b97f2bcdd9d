' Records a sponsor under a cluster and property, with primary and alternate names and a MOLNumber
' string. The employees linked to it are kept in a set that starts empty.
Namespace Bayan.Entities
Public Class Sponser
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property SponserCode As String
    Public Property SponserName As String
    Public Property SponserNameAlternate As String
    Public Property MOLNumber As String

    Public Overridable Property Employees As ICollection(Of Employee) = New HashSet(Of Employee)
    Public Overridable Property [Property] As [Property]
End Class
End Namespace
