' Ties one SystemCollection to one employee, carrying the cluster, collection and property codes
' and the employee number that link both references.
Namespace Bayan.Entities
Public Class SystemCollectionEmployee

    Public Property ClusterCode As String

    Public Property CollectionID As Integer

    Public Property PropertyCode As String

    Public Property EmployeeNumber As String

    Public Overridable Property Employee As Employee

    Public Overridable Property SystemCollection As SystemCollection

End Class
End Namespace
