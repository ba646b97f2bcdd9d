' Describes one health state under a cluster and property and lists the employees that have it.
Namespace Daltedex.Entities
Partial Public Class HealthState

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property HealthStateCode As String
    Public Property HealthStateName As String
    Public Property HealthStateNameAlternate As String

    ''' <summary>
    ''' The empty parentheses declare no parameters; the collection starts empty.
    ''' </summary>
    Public Overridable Property Employees() As ICollection(Of Employee) = New HashSet(Of Employee)

    Public Overridable Property [Property] As [Property]

End Class
End Namespace
