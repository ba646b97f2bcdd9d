' Describes a course per property: its subject, flags, goals, attached document, duration and
' cost. It also links the course to budgets, units, training needs, calendars, cost details and
' arrays. The constructor sets the three nullable flags to False and starts all eight collections
' empty. A new course therefore holds no Nothing in those members.
Namespace Bayan.Entities
Public Class TRCours
    Public Sub New()
        ' Certified, ExternalCourse and OnJob are Boolean?, so without these lines they would
        ' start as Nothing rather than False.
        Certified = False
        ExternalCourse = False
        OnJob = False
        TRCourseBudgets = New HashSet(Of TRCourseBudget)()
        TRCourseUnits = New HashSet(Of TRCourseUnit)()
        TREmployeeTrainingNeeds = New HashSet(Of TREmployeeTrainingNeed)()
        TROccupationTrainingNeeds = New HashSet(Of TROccupationTrainingNeed)()
        TRUnitTrainingNeeds = New HashSet(Of TRUnitTrainingNeed)()
        TRCourseCalendars = New HashSet(Of TRCourseCalendar)()
        TRCourseCostDetails = New HashSet(Of TRCourseCostDetail)()
        TRCoursesArrays = New HashSet(Of TRCoursesArray)()
    End Sub

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property CourseCode As String
    Public Property CourseName As String
    Public Property CourseNameAlternate As String
    Public Property SubjectID As Integer
    Public Property Certified As Boolean?
    Public Property CourseGoals As String
    Public Property Notes As String
    Public Property ExternalCourse As Boolean?
    Public Property OnJob As Boolean?
    ''' <summary>
    ''' The empty parentheses after CourseDocument are an empty parameter list. The property's type
    ''' is a Byte array, with CourseDocumentType kept as a separate string beside it.
    ''' </summary>
    Public Property CourseDocument() As Byte()
    Public Property CourseDocumentType As String
    ''' <summary>
    ''' Duration and Cost are nullable and can stay Nothing when no value is known.
    ''' </summary>
    Public Property Duration As Decimal?
    Public Property Cost As Decimal?
    Public Overridable Property TRCourseBudgets As ICollection(Of TRCourseBudget)
    Public Overridable Property TRSubject As TRSubject
    Public Overridable Property TRCourseUnits As ICollection(Of TRCourseUnit)
    Public Overridable Property TREmployeeTrainingNeeds As ICollection(Of TREmployeeTrainingNeed)
    Public Overridable Property TROccupationTrainingNeeds As ICollection(Of TROccupationTrainingNeed)
    ''' <summary>
    ''' TRPropertyTrainingNeed is a single reference, unlike the other training-need members, which
    ''' are collections.
    ''' </summary>
    Public Overridable Property TRPropertyTrainingNeed As TRPropertyTrainingNeed
    Public Overridable Property TRUnitTrainingNeeds As ICollection(Of TRUnitTrainingNeed)
    Public Overridable Property TRCourseCalendars As ICollection(Of TRCourseCalendar)
    Public Overridable Property TRCourseCostDetails As ICollection(Of TRCourseCostDetail)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property TRCoursesArrays As ICollection(Of TRCoursesArray)

End Class
End Namespace
