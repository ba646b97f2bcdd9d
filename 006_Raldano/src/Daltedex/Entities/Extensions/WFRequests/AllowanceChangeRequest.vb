' Holds an allowance's current, change and new amounts plus a State text; nothing here computes
' NewAmount from the other two.
Namespace Daltedex.Entities.Extensions.WFRequests
Public Class AllowanceChangeRequest
    Public Property AllowanceCode As String
    Public Property CurrentAmount As Decimal
    Public Property ChangeAmount As Decimal
    Public Property NewAmount As Decimal
    Public Property State As String
End Class
End Namespace
