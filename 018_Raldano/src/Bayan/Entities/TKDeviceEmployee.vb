' Joins one TKDevice to one Employee, carrying the device's ClusterCode and DeviceNumber alongside
' PropertyCode and EmployeeNumber.
Namespace Bayan.Entities
Public Class TKDeviceEmployee

    Public Property ClusterCode As String
    Public Property DeviceNumber As Integer
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String

    Public Overridable Property Employee As Employee
    Public Overridable Property TKDevice As TKDevice

End Class
End Namespace
