Namespace Daltedex.Entities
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

    ''' <summary>
    ''' Overridable lets Entity Framework proxies load the installment and payroll month lazily.
    ''' </summary>
    Public Overridable Property LoanInstallment As LoanInstallment
    Public Overridable Property PayrollMonth1 As PayrollMonth
    ''' <summary>
    ''' The payroll transaction of this payment as PR.MedicalInsurance reads it: CashPayrollPayment is the payroll
    ''' month of a payment made in cash, and Nothing for one deducted through the payroll.
    ''' </summary>
    Public ReadOnly Property EmployeePayrollTransaction As LoanPayment
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property CashPayrollPayment As String
        Get
            Return If(IsCashPayment, PayrollMonth, Nothing)
        End Get
    End Property
End Class
End Namespace
