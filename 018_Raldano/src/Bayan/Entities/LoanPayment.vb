' Records one payment toward a loan installment: its amount, date, payroll month text and cash
' flag, next to object references to the installment and a payroll month.
Namespace Bayan.Entities
Public Class LoanPayment
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property LoanID As Integer
    Public Property InstallmentNumber As Integer
    Public Property PaymentNumber As Integer
    Public Property PaymentDate As Date
    Public Property PayrollMonth As String
    Public Property PaymentAmount As Decimal
    Public Property IsCashPayment As Boolean

    Public Overridable Property LoanInstallment As LoanInstallment
    ''' <summary>
    ''' The suffix keeps this name apart from the PayrollMonth string property, since the two cannot
    ''' share a name.
    ''' </summary>
    Public Overridable Property PayrollMonth1 As PayrollMonth
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.Loans.vb.
    Public Property InstallmentPaymentID As Integer
End Class
End Namespace
