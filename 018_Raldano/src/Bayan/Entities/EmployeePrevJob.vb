' Records an earlier job of an employee, with its dates, employer, occupation and termination
' reason, plus an optional document stored as bytes beside its type string.
Namespace Bayan.Entities
Public Class EmployeePrevJob
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property StartDate As Date
    Public Property EndDate As Date
    Public Property Employer As String
    Public Property Occupation As String
    Public Property TerminationReason As String
    Public Property PrevJobDocument As Byte()
    Public Property PrevJobDocumentType As String

    Public Overridable Property Employee As Employee
End Class
End Namespace
