' An employee's earlier job: employer, occupation, termination reason, and an optional document
' held as bytes with its type.
Namespace Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Public Class PreviousJob
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    ''' <summary>
    ''' These dates are not nullable, so they default to 1/1/0001 when unset.
    ''' </summary>
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property Employer As String
    Public Property Occupation As String
    Public Property TerminationReason As String
    Public Property PreviousJobDocument As Byte()
    Public Property PreviousJobDocumentType As String


End Class
End Namespace
