' Holds one page of an employee's official document as bytes, sharing the parent's ClusterCode,
' PropertyCode, EmployeeNumber and DocumentTypeCode and told apart by PageNumber.
Namespace Bayan.Entities
Public Class EmployeeOfficialDocumentAttachment
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property DocumentTypeCode As Integer
    Public Property PageNumber As Integer
    Public Property Attachment As Byte()
    Public Property AttachmentType As String

    Public Overridable Property EmployeeOfficialDocument As EmployeeOfficialDocument
End Class
End Namespace
