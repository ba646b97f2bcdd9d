' Ties one SystemCollection to one allowance, carrying the cluster, collection, property and
' allowance codes that link the two references.
Namespace Bayan.Entities
Public Class SystemCollectionAllowance

    Public Property ClusterCode As String

    Public Property CollectionID As Integer

    Public Property PropertyCode As String

    Public Property AllowanceCode As String

    Public Overridable Property Allowance As Allowance

    Public Overridable Property SystemCollection As SystemCollection

End Class
End Namespace
