' A bank transfer setup for part of an employee's salary: bank, branch, account number, IBAN,
' SWIFT code, amount and beneficiary, each mirrored by an Original-prefixed property of the same
' type.
Namespace Bayan.Entities.Extensions.WFRequests
Public Class SubSalaryTransferRequest
    Public Property Bank As String
    Public Property BankBranch As String
    Public Property AccountNumber As String
    Public Property IBAN As String
    Public Property SwiftCode As String
    ''' <summary>
    ''' Nullable, so an unset amount stays distinct from a zero amount.
    ''' </summary>
    Public Property TransferAmount As Nullable(Of Decimal)
    Public Property Beneficiary As String
    Public Property State As String
    Public Property OriginalBank As String
    Public Property OriginalBankBranch As String
    Public Property OriginalAccountNumber As String
    Public Property OriginalIBAN As String
    Public Property OriginalSwiftCode As String
    Public Property OriginalTransferAmount As Nullable(Of Decimal)
    Public Property OriginalBeneficiary As String
End Class
End Namespace
