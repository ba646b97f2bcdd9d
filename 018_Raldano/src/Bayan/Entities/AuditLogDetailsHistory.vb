' Has the same fields as AuditLogDetail but belongs to an AuditLogHistory instead of an AuditLog,
' so detail rows can be held in either form.
Namespace Bayan.Entities
Public Class AuditLogDetailsHistory
    Public Property LogID As Integer
    Public Property FieldID As Integer
    Public Property FieldOrder As Integer
    Public Property FieldName As String
    Public Property FieldOldValue As String
    Public Property FieldOldValueDescription As String
    Public Property FieldNewValue As String
    Public Property FieldNewValueDescription As String
    Public Property IsPrimaryKey As Boolean
    Public Overridable Property AuditLogHistory As AuditLogHistory
End Class
End Namespace
