' Data holder for one Scouter location in a cluster: its names, its database server, database name
' and login values, and a master IP address. The port is Nullable and may be unset.
Namespace Bayan.Entities.Extensions.Views.Setup.Scouter

    Public Class Location
        Public Property ClusterCode As String
        Public Property LocationID As Integer
        Public Property LocationName As String
        Public Property LocationNameAlternate As String
        Public Property DatabaseServerName As String
        Public Property DatabaseName As String
        Public Property DatabaseLoginName As String
        Public Property DatabaseLoginPassword As String
        Public Property MasterIPAddress As String
        Public Property MasterIPPortNumber As Integer?
    End Class

End Namespace
