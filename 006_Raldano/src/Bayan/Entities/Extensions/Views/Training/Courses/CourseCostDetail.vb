' Holds one cost item of a course with its item names; Cost is a non-nullable Decimal, so it is
' zero when unset.
Namespace Bayan.Entities.Extensions.Views.Training.Courses

    Public Class CourseCostDetail
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property CourseCode As String
        Public Property ItemCode As String
        Public Property ItemName As String
        Public Property ItemNameAlternate As String
        Public Property Cost As Decimal
    End Class

End Namespace
