' Records one audited action: the login, employee and computer behind it, the table name, the time
' and the action type code, with its detail rows in AuditLogDetailsHistories. LogTime is nullable
' and may be Nothing.
Namespace Daltedex.Entities
Public Class AuditLogHistory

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

    Public Overridable Property AuditLogDetailsHistories As ICollection(Of AuditLogDetailsHistory) = New HashSet(Of AuditLogDetailsHistory)

End Class
End Namespace
