' Describes one audited field of a table in a cluster, with descriptions and an
' AffectsPayrollCalculation flag, linked to its AuditLogTable.
Namespace Bayan.Entities
Public Class AuditLogField
    Public Property ClusterCode As String
    Public Property TableName As String
    Public Property FieldName As String
    Public Property FieldDescription As String
    Public Property FieldDescriptionAlternate As String
    Public Property AffectsPayrollCalculation As Boolean
    Public Overridable Property AuditLogTable As AuditLogTable
End Class
End Namespace
