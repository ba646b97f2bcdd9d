' Carries the same fields as TKErrorLog but has no links to other entities, so each row holds
' plain values only.
Imports System

Namespace Bayan.Entities
Partial Public Class TKErrorLogBuffer
    Public Property LogID As Integer
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property LogDate As Date
    Public Property TKNumber As String
    Public Property EmployeeNumber As String
    Public Property DeviceNumber As Nullable(Of Integer)
    Public Property TKErrorCode As Nullable(Of Short)
    Public Property Notes As String

End Class
End Namespace
