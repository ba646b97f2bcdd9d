' Holds one audit log entry: login, action type, time, table, cluster, property, employee and
' computer name, with a set of per-field detail rows. LogTime is nullable and may be empty.
Namespace Bayan.Entities
Public Class AuditLog
    Public Property LogID As Integer
    Public Property LoginName As String

    Public Property ActionTypeCode As String
    Public Property LogTime As Nullable(Of Date)
    Public Property TableName As String

    Public Property ClusterCode As String
    Public Property PropertyCode As String

    Public Property EmployeeNumber As String

    Public Property ComputerName As String
    Public Overridable Property AuditLogActionType As AuditLogActionType
    Public Overridable Property AuditLogDetails As ICollection(Of AuditLogDetail) = New HashSet(Of AuditLogDetail)
End Class
End Namespace
