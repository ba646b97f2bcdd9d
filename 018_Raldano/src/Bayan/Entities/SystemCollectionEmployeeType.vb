' Ties one SystemCollection to one employee type, carrying the cluster, collection, property and
' type codes behind both references.
Namespace Bayan.Entities
Public Class SystemCollectionEmployeeType

    Public Property ClusterCode As String

    Public Property CollectionID As Integer

    Public Property PropertyCode As String

    Public Property EmployeeTypeCode As String

    Public Overridable Property EmployeeType As EmployeeType

    Public Overridable Property SystemCollection As SystemCollection

End Class
End Namespace
