' Names one leave type ID within a cluster.
Namespace Bayan.Entities.Extensions.Views.Setup.Scouter

    Public Class LeaveType
        Public Property ClusterCode As String
        Public Property LeaveTypeID As Integer
        Public Property LeaveTypeName As String
    End Class

End Namespace
