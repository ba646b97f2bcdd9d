' Records a recognition given to an employee: date, reason, description, optional document bytes
' and type, and the employee who requested it, optionally tied to a WFRequest.
Namespace Daltedex.Entities
Public Class EmployeeRecognition
    Public Property ClusterCode As String
    Public Property RecognitionID As Integer
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property RecognitionDate As Date
    Public Property RecognitionReasonCode As String
    Public Property RecognitionDocument As Byte()
    Public Property RecognitionDocumentType As String
    Public Property RecognitionDescription As String
    Public Property WFRequestID As Nullable(Of Long)
    ''' <summary>
    ''' These two columns identify a second employee, reached through RequestedBy, kept apart from
    ''' the recognised Employee.
    ''' </summary>
    Public Property RequestedByPropertyCode As String
    Public Property RequestedByNumber As String

    Public Overridable Property Employee As Employee
    Public Overridable Property RequestedBy As Employee
    Public Overridable Property WFRequest As WFRequest
    Public Overridable Property RecognitionReason As RecognitionReason

End Class
End Namespace
