Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping

Namespace Bayan.Entities.Extensions.Views.Payroll.Voucher
    Public Class MainDetails
        ''' <summary>
        ''' Created with the instance, unlike Account, which stays Nothing until assigned.
        ''' </summary>
        Public Property EmployeeMainDetails As SummarizedMainDetails = New SummarizedMainDetails
        Public Property CurrencyCode As String
        Public Property CurrencyName As String
        Public Property CurrencyNameAlternate As String
        Public Property Account As Account

        ''' <summary>
        ''' Debit and credit are kept as two separate amounts on the same line.
        ''' </summary>
        Public Property DBAmount As Decimal
        Public Property CRAmount As Decimal

        Public Property WorkingHours As Decimal?
        Public Property RecordDescription As String
        Public Property RecordNumber As Integer
        Public Property Salary As Decimal?
        Public Property Housing As Decimal?
        Public Property Transportation As Decimal?
        Public Property Others As Decimal?
        Public Property Total As Decimal?
        Public Property SalaryAccounts As Account
        Public Property SalaryTCodes As List(Of TCode)
    End Class
End Namespace
