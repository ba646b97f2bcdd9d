' Describes one employee state in a cluster and the employees that have it.
Namespace Bayan.Entities
Public Class EmployeeState


    Public Sub New()
        ' Starts Employees as an empty set, so a new instance can take employees without first
        ' assigning a collection.
        Me.Employees = New HashSet(Of Employee)()
    End Sub


    Public Property ClusterCode As String
    Public Property EmployeeStateCode As String
    Public Property EmployeeStateName As String
    Public Property EmployeeStateNameAlternate As String

    Public Overridable Property Cluster As Cluster


    Public Overridable Property Employees As ICollection(Of Employee)


End Class
End Namespace
