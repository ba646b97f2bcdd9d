' Defines an adjustment flag per cluster with description and source text, and lists the employee
' vacations that carry it.
Namespace Daltedex.Entities
Public Class VacationAdjustmentFlag
    Public Property ClusterCode As String

    Public Property AdjustmentFlag As String

    Public Property FlagDescription As String

    Public Property Source As String

    Public Overridable Property Cluster As Cluster

    Public Overridable Property EmployeeVacations As ICollection(Of EmployeeVacation) = New HashSet(Of EmployeeVacation)
End Class
End Namespace
