' Ties one SystemCollection to one grade, carrying the cluster, collection, property and grade
' codes behind both references.
Namespace Bayan.Entities
Public Class SystemCollectionGrade

    Public Property ClusterCode As String

    Public Property CollectionID As Integer

    Public Property PropertyCode As String

    Public Property GradeCode As String

    Public Overridable Property Grade As Grade

    Public Overridable Property SystemCollection As SystemCollection

End Class
End Namespace
