' Links a course, by CourseCode, to an admin unit, by UnitID, within one cluster and property.
Namespace Daltedex.Entities
Partial Public Class TRCourseUnit
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property CourseCode As String
    Public Property UnitID As Integer

    Public Overridable Property AdminUnit As AdminUnit
    Public Overridable Property TRCours As TRCours

End Class
End Namespace
