' Joins one SystemCollection to one admin unit by ClusterCode, CollectionID, PropertyCode and
' UnitID, one membership per row.
Namespace Bayan.Entities
Public Class SystemCollectionAdminUnit

    Public Property ClusterCode As String

    Public Property CollectionID As Integer

    Public Property PropertyCode As String

    Public Property UnitID As Integer

    Public Overridable Property AdminUnit As AdminUnit

    Public Overridable Property SystemCollection As SystemCollection

End Class
End Namespace
