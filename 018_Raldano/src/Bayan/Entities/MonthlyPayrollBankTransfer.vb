' One bank transfer of an employee's monthly pay, linked to the payroll row and the bank branch,
' with account, IBAN, SWIFT code, beneficiary name and amount.
Namespace Bayan.Entities
Public Class MonthlyPayrollBankTransfer

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property EmployeeNumber As String
    ''' <summary>
    ''' TransferID lets one employee and pay month hold several transfers side by side.
    ''' </summary>
    Public Property TransferID As Integer
    Public Property BankBranchCode As String
    Public Property BankAccountNumber As String
    Public Property TransferAmount As Nullable(Of Decimal)
    Public Property BeneficiaryName As String
    Public Property SwiftCode As String
    Public Property IBAN As String

    Public Overridable Property BankBranch As BankBranch
    Public Overridable Property MonthlyPayroll As MonthlyPayroll
End Class

End Namespace
