' Links one employee to one nationality code, navigating to a Country entry through Nationality.
Imports System.ComponentModel.DataAnnotations

Namespace Daltedex.Entities
Public Class EmployeeNationality
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property NationalityCode As String

    Public Overridable Property Nationality As Country
    Public Overridable Property Employee As Employee

End Class
End Namespace
