Namespace Bayan.Entities

    Public Class LoanInstallment
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property LoanID As Integer
        Public Property InstallmentNumber As Integer
        Public Property InstallmentPayrollMonth As String
        Public Property InstallmentAmount As Decimal
        ''' <summary>
        ''' Stored on its own, and nothing here sums this installment's LoanPayments into it.
        ''' </summary>
        Public Property PaidAmount As Decimal

#Region "Navigation Properties"
        Public Overridable Property Loan As Loan
        Public Overridable Property LoanPayments As ICollection(Of LoanPayment) = New HashSet(Of LoanPayment)
#End Region
        ' The first day of InstallmentPayrollMonth (month/year), which 003_Raldano/src/Bayan/Business/PR/PR.ExemptionTypesAndLoanDeduction.vb reads; not a column.
        Public ReadOnly Property InstallmentDate As Date
            Get
                ' Expects "month/year" text, where part 0 is the month and part 1 is the year. Any
                ' parts after the second are ignored.
                Dim Parts As String() = InstallmentPayrollMonth.Split("/"c)
                ' Always gives day 1 of that month; for example, "03/2030" gives the first of
                ' March 2030. Text without a slash, with non-numeric parts, or with a month
                ' outside 1 to 12 makes this throw.
                Return New Date(CInt(Parts(1)), CInt(Parts(0)), 1)
            End Get
        End Property
End Class
End Namespace
