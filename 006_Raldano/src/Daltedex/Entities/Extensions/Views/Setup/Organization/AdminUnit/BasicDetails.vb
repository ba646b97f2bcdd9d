' Describes an administrative unit, with its code, names, combined code-name texts and active
' flag, and repeats the same details for its parent unit.
Namespace Daltedex.Entities.Extensions.Views.Setup.Organization.AdminUnit
Public Class BasicDetails
    Public Property ClusterCode As String
    Public Property PropertyCode As String

    Public Property UnitID As Integer
    Public Property UnitCode As String
    Public Property UnitName As String
    Public Property UnitNameAlternate As String
    Public Property UnitCodeName As String
    Public Property UnitCodeNameAlternate As String
    Public Property Active As Boolean

    ''' <summary>
    ''' Nullable, so a unit without a parent has Nothing here.
    ''' </summary>
    Public Property ParentUnitId As Integer?
    Public Property ParentUnitName As String
    Public Property ParentUnitNameAlternate As String
    Public Property ParentUnitCodeName As String
    Public Property ParentUnitCodeNameAlternate As String
    Public Property ParentUnitActive As String
End Class
End Namespace
