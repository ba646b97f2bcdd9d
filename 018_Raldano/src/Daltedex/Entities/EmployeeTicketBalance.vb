' Holds an employee's current ticket balance for one age group, as a Decimal that can carry
' fractions of a ticket.
Namespace Daltedex.Entities
Public Class EmployeeTicketBalance

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property AgeGroupCode As String
    Public Property CurrentBalance As Decimal

    Public Overridable Property AgeGroup As AgeGroup
    Public Overridable Property Employee As Employee

End Class
End Namespace
