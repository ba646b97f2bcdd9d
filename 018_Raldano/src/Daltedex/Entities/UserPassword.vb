' Holds one stored password of a user together with the date it was changed.
Namespace Daltedex.Entities
Public Class UserPassword
    Public Property ClusterCode As String
    Public Property UserID As Integer
    Public Property ChangeDate As Date
    Public Property Password As String

    Public Overridable Property User As User
End Class
End Namespace
