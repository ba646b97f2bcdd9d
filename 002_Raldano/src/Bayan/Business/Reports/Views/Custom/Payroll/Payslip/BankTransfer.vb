' Plain data holder for one bank transfer line of a payslip: bank, branch, account and amount, all
' set by the caller, with no logic or checks of its own.
Namespace Bayan.Business.Reports.Views.Custom.Payroll.Payslip
    Public Class BankTransfer

#Region " Properties "

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property PayMonth As String
        Public Property BankBranchCode As String
        Public Property BankBranchName As String
        Public Property BankBranchNameAlternate As String
        Public Property BankCode As String
        Public Property BankName As String
        Public Property BankNameAlternate As String
        Public Property BankAccountNumber As String
        ''' <summary>
        ''' Decimal keeps currency values exact, and an unset amount reads as 0.
        ''' </summary>
        Public Property TransferAmount As Decimal

#End Region

    End Class
End Namespace
