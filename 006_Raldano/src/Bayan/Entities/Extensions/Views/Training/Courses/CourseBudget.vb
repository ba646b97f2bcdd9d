' Holds one budgeted cost item of a course for one year, tagged with a RecordStates value from the
' imported constants namespace.
Imports Raldano.Bayan.Entities.Extensions.Constants

Namespace Bayan.Entities.Extensions.Views.Training.Courses

    Public Class CourseBudget
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property CourseCode As String
        Public Property BudgetYear As Integer
        Public Property ItemCode As String
        Public Property Cost As Decimal
        Public Property RecordState As RecordStates
    End Class

End Namespace
