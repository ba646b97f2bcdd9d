' Links an occupation to a course it calls for, within one cluster and property.
Namespace Daltedex.Entities
Public Class TROccupationTrainingNeed
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property OccupationCode As String
    Public Property CourseCode As String

    Public Overridable Property Occupation As Occupation
    Public Overridable Property TRCours As TRCours
End Class
End Namespace
