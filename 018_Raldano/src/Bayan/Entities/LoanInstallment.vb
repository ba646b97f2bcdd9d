Namespace Bayan.Entities

    Public Class LoanInstallment
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property LoanID As Integer
        Public Property InstallmentNumber As Integer
        Public Property InstallmentPayrollMonth As String
        Public Property InstallmentAmount As Decimal
        Public Property PaidAmount As Decimal

#Region "Navigation Properties"
        Public Overridable Property Loan As Loan
        Public Overridable Property LoanPayments As ICollection(Of LoanPayment) = New HashSet(Of LoanPayment)
#End Region
        ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.12.vb; not a column of the first commit's store table.
    Public Property InstallmentDate As Date
End Class
End Namespace
