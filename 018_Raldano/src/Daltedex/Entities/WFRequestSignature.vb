' One signature step of a workflow request, keyed by property, request number and signature
' number. It records the signer, signing time, comments, notification e-mails, ordering and
' deadline. Its candidates, current signees, events and employee notifications all hang off this
' step.
Namespace Daltedex.Entities
Public Partial Class WFRequestSignature
    Public Property ClusterCode As String
    Public Property PropertyCode() As String
    Public Property RequestID() As Long
    Public Property SignatureNumber() As Integer
    Public Property SignedByNumber() As String
    ''' <summary>
    ''' Nullable, so a step with no recorded signing time holds Nothing. SignatureDeadline works the
    ''' same way.
    ''' </summary>
    Public Property SignedOn() As Nullable(Of Date)
    Public Property NotificationEmails() As String
    Public Property Comments() As String
    Public Property SignedByPropertyCode As String
    Public Property SignatureOrder() As Integer
    ''' <summary>
    ''' BatchNumber and BatchOrder are optional, beside the required SignatureOrder.
    ''' </summary>
    Public Property BatchNumber() As Nullable(Of Integer)
    Public Property BatchOrder() As Nullable(Of Integer)
    Public Property SignatureDeadline() As Nullable(Of Date)
    Public Overridable Property Employee() As Employee
    Public Overridable Property WFRequest() As WFRequest
    Public Overridable Property WFRequestSignatureCandidates() As ICollection(Of WFRequestSignatureCandidate) = New HashSet(Of WFRequestSignatureCandidate)
    Public Overridable Property WFRequestCurrentSignees() As ICollection(Of WFRequestCurrentSignee) = New HashSet(Of WFRequestCurrentSignee)
    Public Overridable Property WFRequestEvents() As ICollection(Of WFRequestEvent) = New HashSet(Of WFRequestEvent)
    Public Overridable Property WFEmployeeNotifications() As ICollection(Of WFEmployeeNotification) = New HashSet(Of WFEmployeeNotification)
End Class
End Namespace
