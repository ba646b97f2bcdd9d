' Holds one field change within an AuditLog: field identity and order, old and new values each
' with a description, and IsPrimaryKey marking key fields.
Namespace Bayan.Entities
Public Class AuditLogDetail
    Public Property LogID As Integer
    Public Property FieldID As Integer
    Public Property FieldOrder As Integer
    Public Property FieldName As String
    Public Property FieldOldValue As String
    Public Property FieldOldValueDescription As String
    Public Property FieldNewValue As String
    Public Property FieldNewValueDescription As String
    Public Property IsPrimaryKey As Boolean
    Public Overridable Property AuditLog As AuditLog
End Class
End Namespace
