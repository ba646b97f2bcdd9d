' Payroll voucher error entry that ties an employee, pay month and record number to a description,
' amount and currency.
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Daltedex.Entities.Extensions.Views.Payroll.Voucher
    Public Class ErrorLog
        ''' <summary>
        ''' Starts as a new instance, so callers can fill in employee fields directly without
        ''' creating one first.
        ''' </summary>
        Public Property EmployeeBasicDetails As BasicDetails = New BasicDetails

        Public Property PayMonth As String
        Public Property RecordNumber As Integer
        Public Property ErrorDescription As String
        Public Property ErrorAmount As Decimal
        Public Property CurrencyCode As String
        Public Property CurrencyName As String
        Public Property CurrencyNameAlternate As String
    End Class
End Namespace
