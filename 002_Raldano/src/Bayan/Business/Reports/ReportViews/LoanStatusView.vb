' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/LoanStatusView.vb (the sibling line's report view), in the Bayan types.

Namespace Bayan.Business.Reports.ReportViews
Public Class LoanStatusView
    Inherits EmployeeBaseView
    Public Property EmployeeName As String
    ''' <summary>
    ''' Stored per record, so rows in different currencies can carry different formats.
    ''' </summary>
    Public Property CurrencyFormat As String
    Public Property CurrencyCode As String
    Public Property CurrencyName As String
    Public Property LoanTypeID As Integer
    Public Property LoanTypeName As String
    Public Property Discreption As String
    ''' <summary>
    ''' Text rather than a Date value.
    ''' </summary>
    Public Property LoanStartMonth As String
    ''' <summary>
    ''' Amounts are Decimal to avoid binary floating-point rounding; unset ones read as 0.
    ''' </summary>
    Public Property LoanAmount As Decimal
    Public Property MonthlyPayment As Decimal
    Public Property PaidAmount As Decimal
    Public Property CashPaidAmount As Decimal
    Public Property RemainingAmount As Decimal
    Public Property CurrentMonthPayment As Decimal
    Public Property LoanID As Integer
End Class
End Namespace
