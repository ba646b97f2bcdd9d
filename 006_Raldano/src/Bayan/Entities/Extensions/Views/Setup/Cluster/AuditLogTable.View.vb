' A table listed for audit logging in a cluster, with its descriptions and a default flag.
Namespace Bayan.Entities.Extensions.Views.Setup.Cluster
Public Class AuditLogTable
    Public Property ClusterCode As String
    Public Property TableName As String
    Public Property TableDescription As String
    Public Property TableDescriptionAlternate As String
    Public Property IsDefault As Boolean
End Class
End Namespace
