' Pairs an audited table name with a SessionID string within a cluster.
Namespace Daltedex.Entities
Public Class AuditLogTablesArray

    Public Property ClusterCode As String

    Public Property TableName As String

    Public Property SessionID As String

    Public Overridable Property AuditLogTable As AuditLogTable

End Class
End Namespace
