' One employee bank account row keyed by cluster, property and employee number, with bank, branch,
' account, beneficiary, SWIFT code and IBAN.
Imports System.Runtime.CompilerServices

Namespace Daltedex.Entities.Extensions.AnonymousTypes
    Public Class EmployeeBanks
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property BankCode As String
        Public Property BankBranchCode As String
        Public Property BankAccountNumber As String
        Public Property BeneficiaryName As String
        Public Property SwiftCode As String
        ''' <summary>
        ''' TransferAmount and Active are nullable, so unset stays distinct from zero or False.
        ''' </summary>
        Public Property TransferAmount As Decimal?
        Public Property IBAN As String
        Public Property Active As Boolean?

    End Class
End Namespace
