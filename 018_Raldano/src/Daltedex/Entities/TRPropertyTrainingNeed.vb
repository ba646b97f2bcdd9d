' Names a course that a property needs, keyed by cluster, property and course code.
Namespace Daltedex.Entities
Public Class TRPropertyTrainingNeed

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property CourseCode As String

    Public Overridable Property [TRCours] As [TRCours]

    Public Overridable Property [Property] As [Property]

End Class
End Namespace
