' Represents one item as a code, a name with alternate name, and an ItemType value from Constants.
Namespace Bayan.Entities.Extensions.Views
    Public Class SystemCollectionsView
        Public Property ItemCode As String
        Public Property ItemName As String
        Public Property ItemNameAlternate As String
        Public Property ItemType As Constants.ItemType
    End Class
End Namespace
