' Describes one training course for report output: its cluster and property code, dates, duration
' and cost, and its tutor, institute, course and subject, each with a name and an alternate name.
' It has no logic.
Namespace Bayan.Business.Reports.Views.BuiltIn.Training
    Public Class TrainingCourse
        Property ClusterCode As String

        Property PropertyCode As String


        Property StartDate As Date

        Property EndDate As Date

        Property Duration As Decimal


        Property TutorCode As String

        Property TutorName As String

        Property TutorNameALternate As String

        Property Cost As Decimal

        Property InstituteCode As String

        Property InstituteName As String

        Property InstiteteNameAlternate As String


        Property CourseCode As String

        Property CourseName As String

        Property CourseNameAlternate As String


        ''' <summary>
        ''' Non-nullable, so an unset subject reads as 0.
        ''' </summary>
        Property SubjectID As Integer

        Property SubjectName As String

        Property SubjectNameAlternate As String

        Property Notes As String

        Property PaidBy As String
    End Class

End Namespace
