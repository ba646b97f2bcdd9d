' Ties one SystemCollection to one Role by ClusterCode, CollectionID, RoleID and PropertyCode, one
' membership per row.
Namespace Bayan.Entities
Public Class SystemCollectionRole

    Public Property ClusterCode As String

    Public Property CollectionID As Integer

    Public Property RoleID As Integer

    Public Property PropertyCode As String

    Public Overridable Property SystemCollection As SystemCollection

    Public Overridable Property Role As Role

End Class
End Namespace
