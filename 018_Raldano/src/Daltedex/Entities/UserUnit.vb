' Grants a user access to one administrative unit within one property, linked back to its
' UserProperty.
Namespace Daltedex.Entities
Public Class UserUnit
    Public Property ClusterCode As String

    Public Property UserID As Integer

    Public Property PropertyCode As String

    Public Property UnitID As Integer

    Public Overridable Property AdminUnit As AdminUnit

    Public Overridable Property UserProperty As UserProperty
End Class
End Namespace
