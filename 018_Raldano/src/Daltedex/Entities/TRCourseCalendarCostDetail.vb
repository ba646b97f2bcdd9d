' One cost line of a course calendar entry: the cost item code and its amount, which is nullable,
' so a line may carry no amount.
Namespace Daltedex.Entities
Partial Public Class TRCourseCalendarCostDetail
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property CourseCalendarID As Integer
    Public Property ItemCode As String
    Public Property Cost As Nullable(Of Decimal)

    Public Overridable Property TRCostItem As TRCostItem
    Public Overridable Property TRCourseCalendar As TRCourseCalendar

End Class
End Namespace
