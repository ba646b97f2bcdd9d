' Describes one official document of an employee by DocumentTypeCode and DocumentNumber, with
' Nullable IssueDate and ExpiryDate, so either can be missing.
Namespace Bayan.Entities
Public Class EmployeeOfficialDocument
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property DocumentTypeCode As Integer
    Public Property DocumentNumber As String
    Public Property ExpiryDate As System.Nullable(Of Date)
    Public Property IssueDate As System.Nullable(Of Date)
    Public Property IssuePlace As String

    ''' <summary>
    ''' Pages are held as EmployeeOfficialDocumentAttachment rows; the collection starts as an empty
    ''' HashSet, so callers can add pages without a null check.
    ''' </summary>
    Public Overridable Property EmployeeOfficialDocumentAttachments As ICollection(Of EmployeeOfficialDocumentAttachment) = New HashSet(Of EmployeeOfficialDocumentAttachment)
    Public Overridable Property Employee As Employee
    Public Overridable Property OfficialDocumentType As OfficialDocumentType
End Class
End Namespace
