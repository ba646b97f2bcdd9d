' Holds one official document of an employee's dependant: its number, type code, issue and expiry
' data and place, with links to the dependant, the document type and the document's page
' attachments.
Namespace Daltedex.Entities
Public Class EmployeeDependantOfficialDocument

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property DependantNumber As Integer
    Public Property DocumentTypeCode As Integer
    Public Property DocumentNumber As String
    Public Property ExpiryDate As Nullable(Of Date)
    Public Property IssueDate As Nullable(Of Date)
    Public Property IssuePlace As String

    ''' <summary>
    ''' Starts as an empty HashSet, so a newly built document can take attachments without a null
    ''' check.
    ''' </summary>
    Public Overridable Property EmployeeDependantOfficialDocumentAttachments As ICollection(Of EmployeeDependantOfficialDocumentAttachment) = New HashSet(Of EmployeeDependantOfficialDocumentAttachment)

    Public Overridable Property EmployeeDependant As EmployeeDependant

    Public Overridable Property OfficialDocumentType As OfficialDocumentType

End Class
End Namespace
