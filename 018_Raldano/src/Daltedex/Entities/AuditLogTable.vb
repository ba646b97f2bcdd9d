' Describes a table that can be audited within a cluster, with two descriptions and three flags,
' and links it to its AuditLogFields and AuditLogTablesArrays rows.
Namespace Daltedex.Entities
Public Class AuditLogTable

    Public Property ClusterCode As String

    Public Property TableName As String

    Public Property TableDescription As String

    Public Property TableDescriptionAlternate As String

    Public Property AffectsPayrollCalculation As Boolean

    ''' <summary>
    ''' IsDefault and IsEmployeeTable are set to False. AffectsPayrollCalculation has no initialiser
    ''' but, being a Boolean, also starts as False.
    ''' </summary>
    Public Property IsDefault As Boolean = False

    Public Property IsEmployeeTable As Boolean = False

    Public Overridable Property AuditLogFields As ICollection(Of AuditLogField) = New HashSet(Of AuditLogField)

    Public Overridable Property Cluster As Cluster

    Public Overridable Property AuditLogTablesArrays As ICollection(Of AuditLogTablesArray) = New HashSet(Of AuditLogTablesArray)

End Class
End Namespace
