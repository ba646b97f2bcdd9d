' Assigns a role to a user within one property, optionally bounded by a start date and an end date
' that may each be Nothing.
Namespace Daltedex.Entities
Public Class UserPropertyRole
    Public Property ClusterCode As String

    Public Property UserID As Integer

    Public Property PropertyCode As String

    Public Property RoleID As Integer

    Public Property StartDate As Nullable(Of Date)

    Public Property EndDate As Nullable(Of Date)

    Public Overridable Property UserProperty As UserProperty

    Public Overridable Property Role As Role
End Class
End Namespace
