' One custody item of a cluster, optionally tied to an AdminUnit through the Nullable UnitID and
' the AdminUnit reference, where Nothing in UnitID means no unit is set. EmployeeCustodies and
' CustodyItemsArrays start empty.
Namespace Daltedex.Entities
Public Class CustodyItem
    Public Property ClusterCode As String
    Public Property CustItemCode As String
    Public Property CustItemName As String
    Public Property CustItemNameAlternate As String
    Public Property PropertyCode As String
    Public Property UnitID As Nullable(Of Integer)

    Public Overridable Property AdminUnit As AdminUnit
    Public Overridable Property EmployeeCustodies As ICollection(Of EmployeeCustody) = New HashSet(Of EmployeeCustody)
    Public Overridable Property Cluster As Cluster
    Public Overridable Property CustodyItemsArrays As ICollection(Of CustodyItemsArray) = New HashSet(Of CustodyItemsArray)
End Class
End Namespace
