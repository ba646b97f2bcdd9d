' Stores one file attached to a request, with the same ClusterCode, PropertyCode and RequestID
' fields as WFRequest. The whole file content is held in memory as a byte array.
Namespace Bayan.Entities
Public Class WFRequestAttachment

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property RequestID As Long

    Public Property AttachmentID As Integer

    Public Property Attachment As Byte()

    Public Property AttachmentType As String

    Public Property AttachmentName As String

    Public Overridable Property WFRequest As WFRequest

End Class
End Namespace
