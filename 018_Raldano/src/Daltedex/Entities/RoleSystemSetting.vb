' Holds one role's dashboard settings text for one system, keyed by cluster, property, role and
' system code, with links to both.
Namespace Daltedex.Entities
Public Class RoleSystemSetting
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RoleID As Integer
    Public Property SystemCode As String
    Public Property DashboardSettings As String
    Public Overridable Property DaltedexSystem As DaltedexSystem
    Public Overridable Property Role As Role
End Class
End Namespace
