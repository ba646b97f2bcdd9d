' General account mapping for a cluster and property: net salary and unclaimed wages accounts,
' plus wages receivable and voucher difference account numbers.
Namespace Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping
    Public Class Main
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property NetSalaryAccount As Account
        Public Property UnclaimedWagesAccount As Account
        Public Property WagesReceivableAccountNumber As String
        Public Property VouchDifferenceAccountNumber As String
    End Class
End Namespace
