' A voucher row for accrued vacation: a vacation type with voucher line details, a job title,
' T-codes and an account.
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping

Namespace Bayan.Entities.Extensions.Views.Payroll.Voucher
    Public Class AccrualVacation


        ''' <summary>
        ''' Starts as a new empty MainDetails, unlike MainDetails below, which stays Nothing until
        ''' it is set.
        ''' </summary>
        Public Property VoucherMainDetails As MainDetails = New MainDetails
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String

        Public Property MainDetails As MainDetails
        Public Property JobTitle As String
        Public Property TCodes As List(Of TCode)
        Public Property Account As Account
    End Class
End Namespace
