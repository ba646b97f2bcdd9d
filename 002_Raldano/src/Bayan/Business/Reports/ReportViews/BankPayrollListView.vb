Namespace Bayan.Business.Reports.ReportViews
    ''' <summary>
    ''' Holds one row of a bank payroll listing built on EmployeeBaseView, with currency, bank,
    ''' branch and account details and the amount to transfer.
    ''' </summary>
    Public Class BankPayrollListView
        Inherits EmployeeBaseView

#Region " Properties "
        Public Property EmployeeName As String
        Public Property CurrencyCode As String
        Public Property CurrencyName As String
        Public Property CurrencyFormat As String
        Public Property BankCode As String
        Public Property BankName As String
        Public Property BankBranchCode As String
        Public Property BankBranchName As String
        Public Property AccountNumber As String
        ''' <summary>
        ''' TransferAmount is nullable, so an absent amount stays Nothing rather than zero.
        ''' </summary>
        Public Property TransferAmount As Decimal?
        Public Property Type As String
        Public Property Cash As Boolean
        Public Property IBAN As String
#End Region

    End Class
End Namespace
