' Ties one SystemCollection to one vacation type, carrying the cluster, collection, property and
' vacation type codes behind both references.
Namespace Bayan.Entities
Public Class SystemCollectionVacationType

    Public Property ClusterCode As String

    Public Property CollectionID As Integer

    Public Property PropertyCode As String

    Public Property VacationTypeCode As String

    Public Overridable Property SystemCollection As SystemCollection

    Public Overridable Property VacationType As VacationType

End Class
End Namespace
