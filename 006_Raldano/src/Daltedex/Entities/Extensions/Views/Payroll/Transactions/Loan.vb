' Loan record tied to an employee through BasicDetails, with the outstanding balance derived on
' read.
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Daltedex.Entities.Extensions.Views.Payroll.Transactions
    Public Class Loan
        Inherits BasicDetails

        Public Property LoanID As Integer
        Public Property LoanTypeID As Integer
        Public Property LoanTypeName As String
        Public Property LoanTypeNameAlternate As String
        Public Property FirstInstallmentMonth As String
        Public Property LoanAmount As Decimal
        Public Property MonthlyInstallmentAmount As Decimal
        Public Property PaidAmount As Decimal
        Public Property Active As Boolean

        Public ReadOnly Property RemainingAmount As Decimal
            Get
                ' Plain subtraction with no clamping: a 1000 loan with 250 paid leaves 750, and
                ' overpayment gives a negative result.
                Return Me.LoanAmount - Me.PaidAmount
            End Get
        End Property
    End Class
End Namespace
