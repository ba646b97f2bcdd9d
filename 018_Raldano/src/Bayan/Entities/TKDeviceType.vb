' Lookup of device types per cluster. The constructor starts TKDevices as an empty HashSet, so
' devices can be added without a null check.
Namespace Bayan.Entities
Public Class TKDeviceType

    Public Sub New()
        TKDevices = New HashSet(Of TKDevice)
    End Sub

    Public Property ClusterCode As String
    Public Property DeviceTypeCode As String
    Public Property DeviceTypeName As String

    Public Overridable Property Cluster As Cluster
    Public Overridable Property TKDevices As ICollection(Of TKDevice)

End Class
End Namespace
