Namespace Daltedex.Entities
''' <summary>
''' An archived transaction of the attendance devices: the card that made it, its post type and its
''' date and time. Read by 008_Raldano/src/Daltedex/Business/TK/TK.Queries.vb; mapped as the table
''' TKTransactionsArchives.
''' </summary>
Public Class TKTransactionsArchive
    Public Property TransactionID As Integer
    Public Property CardNumber As String
    Public Property PostTypeCode As String
    Public Property [DateTime] As Date
End Class
End Namespace
