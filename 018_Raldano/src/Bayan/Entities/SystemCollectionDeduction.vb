' Ties one SystemCollection to one deduction, carrying the cluster, collection, property and
' deduction codes that link the two references.
Namespace Bayan.Entities
Public Class SystemCollectionDeduction

    Public Property ClusterCode As String

    Public Property CollectionID As Integer

    Public Property PropertyCode As String

    Public Property DeductionCode As String

    Public Overridable Property Deduction As Deduction

    Public Overridable Property SystemCollection As SystemCollection

End Class
End Namespace
