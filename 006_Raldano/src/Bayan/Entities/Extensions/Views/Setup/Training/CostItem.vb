' Holds an item's code and two name variants as plain read-write strings with no logic.
Namespace Bayan.Entities.Extensions.Views.Setup.Training
Public Class CostItem
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property ItemCode As String
    Public Property ItemName As String
    Public Property ItemNameAlternate As String
End Class
End Namespace
