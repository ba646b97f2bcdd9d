' Holds a user's role on a property as plain read-write properties with no logic.
Namespace Bayan.Entities.Extensions.Views.Setup.Security
Public Class UserPropertyRole
    Public Property ClusterCode() As String
    Public Property UserID() As Integer
    Public Property PropertyCode() As String

    Public Property RoleID() As Integer
    Public Property RoleName() As String
    Public Property RoleNameAlternate() As String
    ''' <summary>
    ''' Both dates are nullable, and nothing here checks that the start comes before the end.
    ''' </summary>
    Public Property StartDate() As System.Nullable(Of Date)
    Public Property EndDate() As System.Nullable(Of Date)


    Public Property Selected As Boolean
End Class


End Namespace
