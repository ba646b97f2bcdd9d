' Describes one occupation within a cluster and property: its code, its name, its alternate name
' and whether it is active.
Namespace Bayan.Entities.Extensions.Views.Setup.Organization.Occupation
Public Class BasicDetails
    Public Property ClusterCode As String
    Public Property PropertyCode As String

    Public Property OccupationCode As String
    Public Property OccupationName As String
    Public Property OccupationNameAlternate As String
    Public Property Active As Boolean
End Class
End Namespace
