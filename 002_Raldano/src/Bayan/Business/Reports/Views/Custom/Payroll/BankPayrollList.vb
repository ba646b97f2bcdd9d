' Report row for a payroll bank transfer list, adding currency, bank, branch, account, IBAN,
' transfer type, amount and a cash flag to the EmployeeBase fields.
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.General

Namespace Bayan.Business.Reports.Views.Custom.Payroll
    Public Class BankPayrollList
        Inherits EmployeeBase


        Public Property CurrencyCode As String
        Public Property CurrencyName As String
        Public Property CurrencyNameAlternate As String
        Public Property CurrencyFormat As String

        Public Property BankCode As String
        Public Property BankName As String
        Public Property BankNameAlternate As String

        Public Property BankBranchCode As String
        Public Property BankBranchName As String
        Public Property BankBranchNameAlternate As String

        Public Property AccountNumber As String
        Public Property IBAN As String

        Public Property BankTransferType As String
        Public Property TransferAmount As Decimal
        ''' <summary>
        ''' Nothing here links Cash to the bank or account fields; whoever fills the row keeps them
        ''' consistent.
        ''' </summary>
        Public Property Cash As Boolean
    End Class
End Namespace
