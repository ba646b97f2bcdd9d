Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Bayan.Entities.Extensions.Views.Payroll.Voucher
    Public Class Payroll
        ''' <summary>
        ''' Created with the instance; vacation, allowance and deduction fields that are never set
        ''' stay Nothing.
        ''' </summary>
        Public Property VoucherMainDetails As MainDetails = New MainDetails
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String

        Public Property AllowanceCode As String
        Public Property AllowanceName As String
        Public Property AllowanceNameAlternate As String

        Public Property DeductionCode As String
        Public Property DeductionName As String
        Public Property DeductionNameAlternate As String
    End Class
End Namespace
