' A cluster-level notification method with a name, an alternate name and an optional lifetime. It
' also links the workflow rules, workflow notifications and employee notifications that use it.
Namespace Bayan.Entities
Public Class NotificationMethod
    Public Property ClusterCode As String
    Public Property NotificationMethodID As Integer
    Public Property NotificationMethodName As String
    Public Property NotificationMethodNameAlternate As String
    ''' <summary>
    ''' Nothing means no lifetime is stored for the method.
    ''' </summary>
    Public Property NotificationLifetime As Integer?

    Public Overridable Property Cluster As Cluster

    Public Overridable Property WFNotificationRules As ICollection(Of WFNotificationRule) = New HashSet(Of WFNotificationRule)

    Public Overridable Property WFEmployeeNotifications As ICollection(Of WFEmployeeNotification) = New HashSet(Of WFEmployeeNotification)

    Public Overridable Property EmployeeNotifications As ICollection(Of EmployeeNotification) = New HashSet(Of EmployeeNotification)

End Class
End Namespace
