' Stores one page of a dependant's official document as raw bytes with its type, repeating the
' document's cluster, property, employee, dependant and document-type columns and adding
' PageNumber.
Namespace Daltedex.Entities
Public Class EmployeeDependantOfficialDocumentAttachment

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property DependantNumber As Integer
    Public Property DocumentTypeCode As Integer
    Public Property PageNumber As Integer
    Public Property Attachment As Byte()
    Public Property AttachmentType As String

    Public Overridable Property EmployeeDependantOfficialDocument As EmployeeDependantOfficialDocument

End Class

End Namespace
