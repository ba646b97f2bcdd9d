' Holds one audit action type of a cluster with its main and alternate names, linked to sets of
' AuditLog and AuditLogHistory entries.
Namespace Bayan.Entities
Public Class AuditLogActionType
    Public Property ClusterCode As String
    Public Property ActionTypeCode As String
    Public Property ActionTypeName As String
    Public Property ActionTypeNameAlternate As String
    Public Overridable Property AuditLogs As ICollection(Of AuditLog) = New HashSet(Of AuditLog)
    Public Overridable Property Cluster As Cluster
    Public Overridable Property AuditLogHistories As ICollection(Of AuditLogHistory) = New HashSet(Of AuditLogHistory)
End Class
End Namespace
