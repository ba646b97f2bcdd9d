' Identifies one employee movement by cluster, property, employee number and a non-nullable date.
Namespace Bayan.Entities.Extensions.Views.HR.Event
    Public Class EmployeeIncrease
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property MovmentDate As Date
    End Class

End Namespace
