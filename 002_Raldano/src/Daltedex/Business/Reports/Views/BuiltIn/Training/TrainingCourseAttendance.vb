' Row of the built-in training attendance report. It is an HR.Employee with one course, its
' subject, a start date, and attendance and cost, either of which may be empty.
Namespace Daltedex.Business.Reports.Views.BuiltIn.Training
    Public Class TrainingCourseAttendance

        Inherits HR.Employee
        Property CourseCode As String

        Property CourseName As String

        Property CourseNameAlternate As String

        Property SubjectID As Integer

        Property SubjectName As String

        Property SubjectNameAlternate As String

        Property StartDate As Date

        Property Attendance As Decimal?

        Property Cost As Decimal?

    End Class

End Namespace
