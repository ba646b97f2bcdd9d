' Extends SummarizedMainDetails with an overall evaluation code and an attendance value that stays
' Nothing until set.
Imports System
Imports Constants = Raldano.Daltedex.Entities.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Namespace Daltedex.Entities.Extensions.Views.Training.Courses
    Public Class EmployeeCourseEvaluation
        Inherits SummarizedMainDetails
        Public Property OverallEvaluationCode As String
        Public Property Attendance As Nullable(Of Decimal)
    End Class
End Namespace
