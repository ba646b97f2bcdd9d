' Plain data shapes, with no behaviour of their own, for scheduled training courses and their
' itemised costs. CourseCalendar holds one scheduled run of a course with its institute, tutor,
' dates, seat limit, state and nominee count. CourseCalendarCostDetails holds one cost item. Both
' carry ClusterCode, PropertyCode and CourseCalendarID, so cost rows can be matched to a calendar
' entry by those values.
Namespace Bayan.Entities.Extensions.Views.Training
    Public Class CourseCalendar
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property CourseCalendarID As Integer
        Public Property CourseCode As String
        Public Property CourseName As String
        Public Property CourseNameAlternate As String
        Public Property InstituteCode As String
        Public Property InstituteName As String
        Public Property InstituteNameAlternate As String
        Public Property StartDate As Date
        Public Property EndDate As Date
        ''' <summary>
        ''' Nullable, so an entry may have no duration, unlike StartDate and EndDate, which always
        ''' hold a Date.
        ''' </summary>
        Public Property Duration As Nullable(Of Double)
        Public Property MaximumSeats As Integer
        Public Property TutorCode As String
        Public Property TutorName As String
        Public Property TutorNameAlternate As String
        ''' <summary>
        ''' Nullable here, whereas Cost in CourseCalendarCostDetails is a plain Decimal that cannot
        ''' be Nothing.
        ''' </summary>
        Public Property Cost As Nullable(Of Decimal)
        Public Property PaidBy As String
        Public Property Notes As String
        Public Property StateCode As String
        Public Property StateName As String
        Public Property StateNameAlternate As String
        Public Property StatusReason As String
        Public Property NumberOfNominatedEmployees As Integer
    End Class

    Public Class CourseCalendarCostDetails
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property CourseCalendarID As Integer
        Public Property ItemCode As String
        Public Property ItemName As String
        Public Property ItemNameAlternate As String
        Public Property Cost As Decimal
    End Class

End Namespace
