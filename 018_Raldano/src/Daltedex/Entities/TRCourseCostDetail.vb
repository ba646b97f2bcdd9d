' One cost line of a course, keyed by course code and item code, with a nullable amount and links
' to TRCostItem and TRCours.
Namespace Daltedex.Entities
Partial Public Class TRCourseCostDetail
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property CourseCode As String
    Public Property ItemCode As String
    Public Property Cost As Nullable(Of Decimal)

    Public Overridable Property TRCostItem As TRCostItem
    Public Overridable Property TRCours As TRCours

End Class
End Namespace
