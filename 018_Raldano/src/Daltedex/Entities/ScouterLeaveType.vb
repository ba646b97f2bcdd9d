' A leave type per cluster, identified by an integer ID and a name, and linked to the device leave
' keys and vacation types that point at it.
Namespace Daltedex.Entities
Public Class ScouterLeaveType
    Public Property ClusterCode As String
    Public Property LeaveTypeID As Integer
    Public Property LeaveTypeName As String
    Public Overridable Property Cluster As Cluster
    Public Overridable Property TKDeviceLeaveKeys As ICollection(Of TKDeviceLeaveKey) = New HashSet(Of TKDeviceLeaveKey)
    Public Overridable Property VacationTypes As ICollection(Of VacationType) = New HashSet(Of VacationType)
End Class
End Namespace
