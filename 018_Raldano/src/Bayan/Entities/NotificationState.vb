' A cluster-level notification state with a name and an alternate name, linked to the workflow and
' employee notifications in that state.
Namespace Bayan.Entities
Public Class NotificationState
    Public Property ClusterCode As String
    Public Property NotificationStateID As Integer
    Public Property NotificationStateName As String
    Public Property NotificationStateNameAlternate As String

    Public Overridable Property Cluster As Cluster

    Public Overridable Property WFEmployeeNotifications As ICollection(Of WFEmployeeNotification) = New HashSet(Of WFEmployeeNotification)

    Public Overridable Property EmployeeNotifications As ICollection(Of EmployeeNotification) = New HashSet(Of EmployeeNotification)

End Class
End Namespace
