' A direction code with its name and alternate name per cluster; TKDevices starts empty and
' collects the devices that carry this direction.
Imports System
Imports System.Collections.Generic

Namespace Daltedex.Entities
Partial Public Class TKDirection
    Public Property ClusterCode As String
    Public Property DirectionCode As String
    Public Property DirectionName As String
    Public Property DirectionNameAlternate As String

    Public Overridable Property Cluster As Cluster
    Public Overridable Property TKDevices As ICollection(Of TKDevice) = New HashSet(Of TKDevice)

End Class
End Namespace
