' Stores a permission group's dashboard settings string for one system, keyed by group and system
' code within a cluster and property.
Namespace Daltedex.Entities
Public Class PermissionGroupSystemSetting
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property GroupID As Integer
    Public Property SystemCode As String
    Public Property DashboardSettings As String

    Public Overridable Property PermissionGroup As PermissionGroup
    Public Overridable Property DaltedexSystem As DaltedexSystem
End Class
End Namespace
