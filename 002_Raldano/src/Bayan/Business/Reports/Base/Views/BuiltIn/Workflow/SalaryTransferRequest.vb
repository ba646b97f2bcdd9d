' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/SalaryTransferRequest.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow
''' <summary>
''' Flat row holding one salary transfer request. The Previous* group and the New* group mirror each
''' other field for field (bank, branch, account, IBAN, SWIFT, amount, beneficiary), so a field
''' added to one side usually needs its twin on the other.
''' </summary>
Public Class SalaryTransferRequest
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RequestID As Integer
    Public Property EmployeeNumber As String
    Public Property Description As String
    Public Property RequestDate As Date
    Public Property PreviousBankCode As String
    Public Property PreviousBankName As String
    Public Property PreviousBankNameAlternate As String
    Public Property PreviousBankBranchCode As String
    Public Property PreviousBankBranchName As String
    Public Property PreviousBankBranchNameAlternate As String
    Public Property PreviousAccountNumber As String
    Public Property PreviousIBAN As String
    Public Property PreviousSwiftCode As String
    ''' <summary>
    ''' Transfer amounts are Decimal, so values such as 0.1 are held exactly without binary
    ''' rounding, and an amount that is never set reads as 0.
    ''' </summary>
    Public Property PreviousTransferAmount As Decimal
    Public Property PreviousBeneficiaryName As String
    ''' <summary>
    ''' The transfer type carries a code and one name only, with no alternate-language name like the
    ''' bank and branch fields have.
    ''' </summary>
    Public Property TransferTypeCode As String
    Public Property TransferTypeName As String
    Public Property NewBankCode As String
    Public Property NewBankName As String
    Public Property NewBankNameAlternate As String
    Public Property NewBankBranchCode As String
    Public Property NewBankBranchName As String
    Public Property NewBankBranchNameAlternate As String
    Public Property NewAccountNumber As String
    Public Property NewIBAN As String
    Public Property NewSwiftCode As String
    Public Property NewTransferAmount As Decimal
    Public Property NewBeneficiaryName As String
End Class
End Namespace
