' An allowance's code and names for a cluster and property, with a flag for inclusion in the back
' office voucher.
Namespace Bayan.Entities.Extensions.Views.Setup.Benefits.Allowance
Public Class VoucherDetails
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property AllowanceCode As String
    Public Property AllowanceName As String
    Public Property AllowanceNameAlternate As String
    Public Property IncludedInBOVoucher As Boolean
End Class
End Namespace
