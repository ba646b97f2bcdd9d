' Holds one employee recognition record on top of the inherited basic details, plus a second
' BasicDetails object for the requester.
Namespace Daltedex.Entities.Extensions.Views.HR.Transactions

    Public Class Recognition
        Inherits EmployeeProfile.BasicDetails

        Public Property RecognitionID As Integer
        Public Property RecognitionDate As Date
        Public Property RecognitionReasonCode As String
        Public Property RecognitionReasonName As String
        Public Property RecognitionReasonNameAlternate As String
        Public Property RecognitionDocument As Byte()
        Public Property RecognitionDocumentTypeCode As String
        Public Property RecognitionDescription As String
        Public Property WFRequestID As Integer
        ''' <summary>
        ''' This is an object separate from the inherited fields, so the requester can differ from
        ''' the recognized employee; it stays Nothing until assigned.
        ''' </summary>
        Public Property RequestedBy As EmployeeProfile.BasicDetails
    End Class
End Namespace
