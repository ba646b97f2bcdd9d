' Carries one occupation row for a grade, keyed by cluster, property and grade code, with its
' names and Selected and Active flags.
Namespace Bayan.Entities.Extensions.Views.Setup.Organization.Grade
Public Class GradeOccupation
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property GradeCode As String

    Public Property OccupationCode As String
    Public Property OccupationName As String
    Public Property OccupationNameAlternate As String
    Public Property Selected As Boolean
    Public Property Active As Boolean
End Class
End Namespace
