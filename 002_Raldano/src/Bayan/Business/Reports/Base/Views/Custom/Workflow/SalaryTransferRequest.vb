' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/SalaryTransferRequest.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Workflow
''' <summary>
''' Holds the same bank fields twice, with Previous and New prefixes, so each changed detail is read
''' from a matching pair; TransferTypeCode and TransferTypeName sit between the two sets and have no
''' alternate name.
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
    ''' Transfer amounts are plain Decimals, so an absent amount reads as zero rather than Nothing.
    ''' </summary>
    Public Property PreviousTransferAmount As Decimal
    Public Property PreviousBeneficiaryName As String
    Public Property TransferTypeCode As String
    Public Property TransferTypeName As String
    Public Property NewBankCode As String
    Public Property NewBankName As String
    Public Property NewBankNameAlternate As String
    Public Property NewBankBranchCode As String
    Public Property NewBankBranchName As String
    Public Property NewBankBranchNameAlternate As String
    Public Property NewAccountNumber As String
    ''' <summary>
    ''' IBAN and swift code are free strings; this class applies no format or check-digit validation
    ''' to them.
    ''' </summary>
    Public Property NewIBAN As String
    Public Property NewSwiftCode As String
    Public Property NewTransferAmount As Decimal
    Public Property NewBeneficiaryName As String
End Class
End Namespace
