' One logged error, numbered by LogID and dated by LogDate, for an employee, a device and a TK
' number, with free-text notes. DeviceNumber and TKErrorCode are nullable, so an entry may be
' written without a device or without an error code.
Imports System

Namespace Daltedex.Entities
Partial Public Class TKErrorLog
    Public Property LogID As Integer
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property LogDate As Date
    Public Property TKNumber As String
    Public Property EmployeeNumber As String
    Public Property DeviceNumber As Nullable(Of Integer)
    Public Property TKErrorCode As Nullable(Of Short)
    Public Property Notes As String

    Public Overridable Property Cluster As Cluster
    Public Overridable Property Employee As Employee
    Public Overridable Property [Property] As [Property]
    Public Overridable Property TKDevice As TKDevice
    Public Overridable Property TKError As TKError

End Class
End Namespace
