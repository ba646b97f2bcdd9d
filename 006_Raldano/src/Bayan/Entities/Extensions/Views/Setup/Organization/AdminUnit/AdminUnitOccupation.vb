' Carries one occupation row for an admin unit, keyed by cluster, property and unit ID, with its
' names and Selected and Active flags.
Namespace Bayan.Entities.Extensions.Views.Setup.Organization.AdminUnit
Public Class AdminUnitOccupation
    Public Property ClusterCode As String
    Public Property PropertyCode As String

    Public Property UnitID As Integer

    Public Property OccupationCode As String
    Public Property OccupationName As String
    Public Property OccupationNameAlternate As String
    Public Property Selected As Boolean
    Public Property Active As Boolean
End Class
End Namespace
