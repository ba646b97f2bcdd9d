' An employee's official document: its type code and names, number, optional issue and expiry
' dates, and place of issue.
Namespace Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Public Class OfficialDocument

    Public Property DocumentTypeCode As Integer
    Public Property DocumentTypeName As String
    Public Property DocumentTypeNameAlternate As String
    Public Property DocumentNumber As String
    Public Property ExpiryDate As Date?
    Public Property IssueDate As Date?
    Public Property IssuePlace As String
    ''' <summary>
    ''' Not initialised, so it is Nothing until assigned.
    ''' </summary>
    Public Property AttachmentsView As List(Of OfficialDocumentAttachment)

End Class
End Namespace
