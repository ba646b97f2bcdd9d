' Server, database, schema, login and version strings for one cluster, reached from the cluster
' through Cluster.DBSchema, which is a single reference rather than a set.
Namespace Daltedex.Entities
Public Class DBSchema
    Public Property ClusterCode As String
    Public Property ServerName As String
    Public Property DBName As String
    Public Property DBSchemaName As String
    Public Property DBLoginName As String
    Public Property DBLoginPassword As String
    Public Property DatabaseVersion As String
    Public Property WorkflowLoginName As String
    Public Property WorkflowLoginPassword As String
    Public Overridable Property Cluster As Cluster
End Class
End Namespace
