' Plain data holder linking a user to an administrative unit, with the unit's and its parent's
' keys and names.
Imports System.Security.Cryptography

Namespace Bayan.Entities.Extensions.Views.Setup.Security
Public Class UserAdminUnit
    Public Property ClusterCode As String
    Public Property UserID As Integer
    Public Property PropertyCode As String
    Public Property CompositeKey As String
    Public Property ParentCompositeKey As String
    Public Property UnitID As Integer
    Public Property UnitName As String
    Public Property UnitNameAlternate As String
    Public Property UnitCodeName As String
    Public Property UnitCodeNameAlternate As String
    ''' <summary>
    ''' Nullable, unlike UnitID, so a row may carry no parent ID; nothing here ties the parent name
    ''' fields to it.
    ''' </summary>
    Public Property ParentUnitID As Integer?
    Public Property ParentUnitName As String
    Public Property ParentUnitNameAlternate As String
    Public Property Selected As Boolean

End Class
End Namespace
