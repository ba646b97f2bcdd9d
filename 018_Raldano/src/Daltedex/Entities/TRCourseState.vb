' A state code with its names per cluster and property; TRCourseCalendars starts as an empty
' HashSet and gathers the calendar entries in that state.
Namespace Daltedex.Entities
Partial Public Class TRCourseState
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property StateCode As String
    Public Property StateName As String
    Public Property StateNameAlternate As String


    Public Overridable Property TRCourseCalendars As ICollection(Of TRCourseCalendar) = New HashSet(Of TRCourseCalendar)
    Public Overridable Property [Property] As [Property]

End Class
End Namespace
