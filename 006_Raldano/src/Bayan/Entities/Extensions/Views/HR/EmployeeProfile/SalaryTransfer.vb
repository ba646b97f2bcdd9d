Namespace Bayan.Entities.Extensions.Views.HR.EmployeeProfile
''' <summary>
''' Bank names and branch names each come in a main and an alternate form, like the other display
''' fields in this model.
''' </summary>
Public Class SalaryTransfer
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property TransferID As Integer
    Public Property EmployeeNumber As String
    Public Property BankCode As String
    Public Property BankName As String
    Public Property BankNameAlternate As String
    Public Property BankBranchCode As String
    Public Property BankBranchName As String
    Public Property BankBranchNameAlternate As String
    Public Property BankAccountNumber As String
    Public Property BeneficiaryName As String
    Public Property SwiftCode As String
    ''' <summary>
    ''' Nullable, so a transfer may carry no amount; Nothing is not the same as zero.
    ''' </summary>
    Public Property TransferAmount As Nullable(Of Decimal)
    Public Property WFRequestID As Nullable(Of Integer)
    Public Property IBAN As String
    ''' <summary>
    ''' Defaults to False, so a new instance is inactive until this is set.
    ''' </summary>
    Public Property Active As Boolean
    ''' <summary>
    ''' True when Other is another transfer of the list that also has no amount: no more than one
    ''' transfer outside the company may go without an amount.
    ''' </summary>
    Public Function IsEqualTo(Other As SalaryTransfer) As Boolean
        Return Other IsNot Me AndAlso Other.TransferAmount Is Nothing
    End Function
End Class
End Namespace
