' Assigns a LeaveKey string to one device and one leave type, pointing to TKDevice and
' ScouterLeaveType next to DeviceNumber and LeaveTypeID.
Namespace Bayan.Entities
Public Class TKDeviceLeaveKey

    Public Property ClusterCode As String
    Public Property DeviceNumber As Integer
    Public Property LeaveTypeID As Integer
    Public Property LeaveKey As String

    Public Overridable Property ScouterLeaveType As ScouterLeaveType
    Public Overridable Property TKDevice As TKDevice


End Class
End Namespace
