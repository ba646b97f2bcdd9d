' Stores a user's dashboard settings text for one system, keyed by cluster, user and system code.
Namespace Daltedex.Entities
Public Class UserSystemSetting
    Public Property ClusterCode As String

    Public Property UserID As Integer

    Public Property SystemCode As String

    Public Property DashboardSettings As String

    Public Overridable Property User As User

    Public Overridable Property DaltedexSystem As DaltedexSystem
End Class
End Namespace
