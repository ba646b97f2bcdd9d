' Maps a leave type ID to the LeaveKey string used on one device in a cluster.
Namespace Bayan.Entities.Extensions.Views.Setup.Scouter

    Public Class DeviceLeaveKey
        Public Property ClusterCode As String
        Public Property DeviceNumber As Integer
        Public Property LeaveTypeID As Integer
        Public Property LeaveKey As String
    End Class

End Namespace
