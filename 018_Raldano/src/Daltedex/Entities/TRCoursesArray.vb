' Pairs a course code with a SessionID string within one cluster and property.
Namespace Daltedex.Entities
Partial Public Class TRCoursesArray
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property CourseCode As String
    Public Property SessionID As String


    Public Overridable Property TRCours As TRCours

End Class
End Namespace
