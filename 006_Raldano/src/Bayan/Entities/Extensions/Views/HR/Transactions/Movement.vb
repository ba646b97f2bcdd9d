' One movement of an employee, built on the employee's basic profile details: its type names,
' date, reason code and names, reference number, an attached document with its type, a posted flag
' and an optional WFRequestID.
Namespace Bayan.Entities.Extensions.Views.HR.Transactions
    Public Class Movement
        Inherits EmployeeProfile.BasicDetails

        Public Property MovementID As Integer
        Public Property MovementTypes As String
        Public Property MovementTypesAlternate As String
        Public Property MovementDate As Date
        Public Property MovementReasonCode As String
        Public Property MovementReasonName As String
        Public Property MovementReasonNameAlternate As String
        Public Property ReferenceNumber As String
        ''' <summary>
        ''' Document content as raw bytes, read together with MovementDocumentType.
        ''' </summary>
        Public Property MovementDocument As Byte()
        Public Property MovementDocumentType As String
        Public Property Posted As Boolean
        Public Property WFRequestID As Integer?
    End Class
End Namespace
