' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/Workflow/NewHire/EmployeeBank.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.Workflow.NewHire

    ''' <summary>Represents the database view ViewEmployeeBanks</summary>
    Public Class EmployeeBank

#Region "Employee ID"

        ''' <summary>
        ''' These three codes together tie each bank row to its employee, since this class does not
        ''' inherit the Employee view.
        ''' </summary>
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String

#End Region

#Region "Bank Detail"

        Public Property BankBranchCode As String
        Public Property BankBranchName As String
        Public Property BankBranchNameAlternate As String
        Public Property BankAccountNumber As String
        Public Property IBAN As String
        Public Property TransferAmount As Decimal

#End Region

    End Class

End Namespace
