' Records which employee currently holds a given signature number of a request, through references
' to both the Employee and the WFRequestSignature. CreatedOn is nullable and may be Nothing.
Namespace Bayan.Entities
Public Class WFRequestCurrentSignee
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RequestID As Long
    Public Property SignatureNumber As Integer
    Public Property SigneePropertyCode As String
    Public Property SigneeNumber As String
    Public Property CreatedOn As Nullable(Of Date)

    Public Overridable Property Employee As Employee
    Public Overridable Property WFRequestSignature As WFRequestSignature

End Class
End Namespace
