' Describes one item by its code, both names, a Constants.ItemType and a ParentItemCode that holds
' another item's code.
Namespace Daltedex.Entities.Extensions.Views.Setup.General
Public Class Item_Collection
    Public Property ItemCode As String
    Public Property ItemName As String
    Public Property ItemNameAlternate As String
    Public Property ItemType As Constants.ItemType
    Public Property ParentItemCode As String
End Class
End Namespace
