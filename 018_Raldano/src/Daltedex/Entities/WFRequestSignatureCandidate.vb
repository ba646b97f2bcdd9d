' Lists one employee, by property code and number, as a candidate signer for a given signature
' step. Its request keys repeat those of WFRequestSignature.
Namespace Daltedex.Entities
Public Partial Class WFRequestSignatureCandidate
    Public Property ClusterCode As String
    Public Property PropertyCode() As String
    Public Property RequestID() As Long
    Public Property SignatureNumber() As Integer
    Public Property SigneePropertyCode() As String
    Public Property SigneeNumber() As String
    Public Overridable Property Employee() As Employee
    Public Overridable Property WFRequestSignature() As WFRequestSignature
End Class
End Namespace
