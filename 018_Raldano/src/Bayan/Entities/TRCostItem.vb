' Names a cost item per property and collects the course budgets, course cost details and calendar
' cost details that point to it. Each collection starts as an empty HashSet, so callers can add to
' a new item without a null check.
Namespace Bayan.Entities
Public Class TRCostItem
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property ItemCode As String
    Public Property ItemName As String
    Public Property ItemNameAlternate As String

    Public Overridable Property TRCourseBudgets As ICollection(Of TRCourseBudget) = New HashSet(Of TRCourseBudget)
    Public Overridable Property TRCourseCalendarCostDetails As ICollection(Of TRCourseCalendarCostDetail) = New HashSet(Of TRCourseCalendarCostDetail)
    Public Overridable Property TRCourseCostDetails As ICollection(Of TRCourseCostDetail) = New HashSet(Of TRCourseCostDetail)
    Public Overridable Property [Property] As [Property]

End Class
End Namespace
