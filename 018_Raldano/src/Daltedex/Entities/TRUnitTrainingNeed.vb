' Links an admin unit, by UnitID, to a course it needs, within one cluster and property.
Namespace Daltedex.Entities
Public Class TRUnitTrainingNeed
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property UnitID As Integer
    Public Property CourseCode As String

    Public Overridable Property AdminUnit As AdminUnit
    Public Overridable Property TRCours As TRCours
End Class
End Namespace
