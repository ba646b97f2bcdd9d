' A statistic mapping rule: its basic details, a voucher type code and its account.
Namespace Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping
    Public Class Statistic
        Public Property BasicDetails As BasicDetails
        Public Property VouchTypeCode As String
        Public Property Account As Account
    End Class
End Namespace
