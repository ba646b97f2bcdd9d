' Records one employee on one course calendar entry: whether the course was taken, the overall
' evaluation code and an attendance figure.
Namespace Daltedex.Entities
Partial Public Class TREmployeeCours
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property CourseCalendarID As Integer
    ''' <summary>
    ''' Taken starts as False on a new instance but stays nullable, so Nothing is still allowed.
    ''' </summary>
    Public Property Taken As Nullable(Of Boolean) = False
    Public Property OverallEvaluationCode As String
    Public Property Attendance As Nullable(Of Decimal)

    Public Overridable Property Employee As Employee
    Public Overridable Property TRCourseCalendar As TRCourseCalendar
    Public Overridable Property TROverallEvaluation As TROverallEvaluation

End Class
End Namespace
