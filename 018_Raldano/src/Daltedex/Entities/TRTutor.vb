' A tutor per cluster and property with names, position and qualifications, tied by InstituteCode
' to a TRInstitute.
Namespace Daltedex.Entities
Public Class TRTutor
    ''' <summary>
    ''' The constructor makes both collections empty HashSets, so the course calendar entries and
    ''' session arrays for this tutor can be added at once.
    ''' </summary>
    Public Sub New()
        Me.TRCourseCalendars = New HashSet(Of TRCourseCalendar)
        Me.TRTutorsArrays = New HashSet(Of TRTutorsArray)
    End Sub

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property TutorCode As String
    Public Property TutorName As String
    Public Property TutorNameAlternate As String
    Public Property InstituteCode As String
    Public Property Position As String
    Public Property Qualifications As String

    Public Overridable Property TRInstitute As TRInstitute
    Public Overridable Property TRCourseCalendars As ICollection(Of TRCourseCalendar)
    Public Overridable Property [Property] As [Property]

    Public Overridable Property TRTutorsArrays As ICollection(Of TRTutorsArray)
End Class
End Namespace
