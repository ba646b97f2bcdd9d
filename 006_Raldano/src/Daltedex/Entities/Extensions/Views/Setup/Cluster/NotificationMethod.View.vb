' Holds a notification method's cluster code, integer ID, names and optional lifetime, as plain
' properties without logic.
Namespace Daltedex.Entities.Extensions.Views.Setup.Cluster
Public Class NotificationMethod
    Public Property ClusterCode As String
    Public Property NotificationMethodID As Integer
    Public Property NotificationMethodName As String
    Public Property NotificationMethodNameAlternate As String
    Public Property NotificationLifetime As Integer?
End Class
End Namespace
