Namespace Daltedex.Entities

    ''' <summary>
    ''' Holds one numbered installment of a loan, with its payroll month, amount and paid amount.
    ''' LoanPayment rows hang under it.
    ''' </summary>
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
        ''' <summary>
        ''' Starts as an empty set, so payments can be added before loading.
        ''' </summary>
        Public Overridable Property LoanPayments As ICollection(Of LoanPayment) = New HashSet(Of LoanPayment)
#End Region
    End Class
End Namespace
