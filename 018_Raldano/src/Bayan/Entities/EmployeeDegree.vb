' Stores one degree of an employee by DegreeYear with links to a Country and a Degree, and can
' carry an attached document as a byte array whose DegreeDocumentType string is kept alongside.
Namespace Bayan.Entities
Public Class EmployeeDegree
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property DegreeYear As Int32
    Public Property CountryCode As String
    Public Property DegreeCode As String
    Public Property Specialty As String
    Public Property Institute As String
    Public Property DegreeDocument As Byte()
    Public Property DegreeDocumentType As String
    Public Overridable Property Country As Country
    Public Overridable Property Degree As Degree
    Public Overridable Property Employee As Employee
End Class
End Namespace
