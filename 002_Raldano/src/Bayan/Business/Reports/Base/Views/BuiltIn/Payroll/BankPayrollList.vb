' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Payroll/BankPayrollList.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.General
Namespace Bayan.Business.Reports.Views.BuiltIn.Payroll
''' <summary>
''' Per-employee transfer row built on EmployeeBase with payment currency, bank, branch, account
''' number, IBAN, transfer type and amount; the Cash flag sits beside the bank columns and the class
''' does not clear them when it is True.
''' </summary>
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
    Public Property Cash As Boolean
End Class
End Namespace
