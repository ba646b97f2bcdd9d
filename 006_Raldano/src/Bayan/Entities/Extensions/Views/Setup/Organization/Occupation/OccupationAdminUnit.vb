' Carries one admin-unit row for an occupation, with the unit's ID and names, its parent unit's ID
' and names, and Selected and Active flags. Rows are scoped by cluster and property codes.
Namespace Bayan.Entities.Extensions.Views.Setup.Organization.Occupation
Public Class OccupationAdminUnit
    Public Property ClusterCode As String
    Public Property PropertyCode As String

    Public Property CompositeKey As String
    Public Property ParentCompositeKey As String

    Public Property OccupationCode As String

    Public Property UnitID As Integer
    Public Property UnitName As String
    Public Property UnitNameAlternate As String
    Public Property UnitCodeName As String
    Public Property UnitCodeNameAlternate As String

    ''' <summary>
    ''' This is nullable, so a unit with no parent can leave it as Nothing.
    ''' </summary>
    Public Property ParentUnitID As Integer?
    Public Property ParentUnitName As String
    Public Property ParentUnitNameAlternate As String
    Public Property Selected As Boolean
    Public Property Active As Boolean
End Class
End Namespace
