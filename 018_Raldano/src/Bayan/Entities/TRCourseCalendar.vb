' Describes a course calendar entry by CourseCalendarID, with its institute, tutor, dates, seats,
' cost, state and status reason. It also holds the employee courses and cost details linked to it.
Namespace Bayan.Entities
Public Class TRCourseCalendar

    Public Sub New()
        ' MaximumSeats is Integer?, so setting 0 here makes a new entry read 0 seats rather than
        ' Nothing. Both collections also start empty.
        MaximumSeats = 0
        TREmployeeCourses = New HashSet(Of TREmployeeCours)()
        TRCourseCalendarCostDetails = New HashSet(Of TRCourseCalendarCostDetail)()
    End Sub

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property CourseCalendarID As Integer
    Public Property CourseCode As String
    Public Property InstituteCode As String
    Public Property StartDate As Date
    ''' <summary>
    ''' StartDate is a plain Date and always holds a value, while EndDate can be Nothing.
    ''' </summary>
    Public Property EndDate As Date?
    Public Property Duration As Decimal?
    Public Property MaximumSeats As Integer?
    Public Property TutorCode As String
    Public Property Cost As Decimal?
    Public Property PaidBy As String
    Public Property Notes As String
    Public Property StateCode As String
    Public Property StatusReason As String
    ''' <summary>
    ''' TRCourseCalendar1 and TRCourseCalendar2 both hold TRCourseCalendar, linking an entry to
    ''' other entries of the same type.
    ''' </summary>
    Public Overridable Property TRCourseCalendar1 As TRCourseCalendar
    Public Overridable Property TRCourseCalendar2 As TRCourseCalendar
    Public Overridable Property TRCours As TRCours
    Public Overridable Property TRCourseState As TRCourseState
    Public Overridable Property TRInstitute As TRInstitute
    Public Overridable Property TRTutor As TRTutor
    Public Overridable Property TREmployeeCourses As ICollection(Of TREmployeeCours)
    Public Overridable Property TRCourseCalendarCostDetails As ICollection(Of TRCourseCalendarCostDetail)

End Class
End Namespace
