' Tags one custody item with a SessionID string, using its ClusterCode and CustItemCode.
Namespace Daltedex.Entities
Public Class CustodyItemsArray
    Public Property ClusterCode As String
    Public Property CustItemCode As String
    Public Property SessionID As String

    Public Overridable Property CustodyItem As CustodyItem
End Class
End Namespace
