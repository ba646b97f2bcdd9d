Namespace Bayan.Entities
Public Class Loan
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property LoanID As Integer
    Public Property EmployeeNumber As String
    Public Property LoanTypeID As Integer
    Public Property FirstInstallmentMonth As String
    Public Property LoanAmount As Decimal
    Public Property MonthlyInstallmentAmount As Decimal
    Public Property PaidAmount As Decimal
    ''' <summary>
    ''' Nullable while PaidAmount is not, and nothing in this class computes it from LoanAmount and
    ''' PaidAmount, so it can stay Nothing.
    ''' </summary>
    Public Property RemainingAmount As Decimal?
    Public Property Active As Boolean

    ''' <summary>
    ''' Nullable, so a loan can exist with no WFRequest linked.
    ''' </summary>
    Public Property WFRequestID As Long?

#Region "Navigation Properties"
    Public Overridable Property Employee As Employee
    ''' <summary>
    ''' Starts as an empty HashSet, so LoanPayments below works on a new loan and yields nothing.
    ''' </summary>
    Public Overridable Property LoanInstallments As ICollection(Of LoanInstallment) = New HashSet(Of LoanInstallment)
    Public Overridable Property LoanType As LoanType
    Public Overridable Property WFRequest As WFRequest
#End Region
    ''' <summary>
    ''' The payments of all the loan's installments.
    ''' </summary>
    <System.Runtime.Serialization.IgnoreDataMember>
    Public ReadOnly Property LoanPayments As IEnumerable(Of LoanPayment)
        Get
            ' Flattens each installment's LoanPayments into one lazy sequence, which reflects the
            ' collections when it is enumerated. Installments holding 2 and 3 payments give 5
            ' items, and an installment with none adds nothing. IgnoreDataMember keeps this
            ' property out of data contract serialization.
            Return LoanInstallments.SelectMany(Function(x) x.LoanPayments)
        End Get
    End Property
End Class
End Namespace
