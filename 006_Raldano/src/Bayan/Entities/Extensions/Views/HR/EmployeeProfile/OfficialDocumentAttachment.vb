' One numbered page of a document attachment, held as raw bytes with a type string.
Namespace Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Public Class OfficialDocumentAttachment

    Public Property PageNumber As Integer
    Public Property Attachment As Byte()
    Public Property AttachmentType As String

End Class
End Namespace
