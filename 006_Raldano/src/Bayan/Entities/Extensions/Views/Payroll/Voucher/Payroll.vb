Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Bayan.Entities.Extensions.Views.Payroll.Voucher
    ''' <summary>
    ''' One employee's voucher data for a pay month: identity and termination fields, apparent pay
    ''' components and vacation balances. Actual, vacation, end-of-service wages, gratuity and
    ''' severance amounts each sit in their own MainDetails.
    ''' </summary>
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
        ''' <summary>
        ''' EmployeeCode and EmployeeName are stored apart from BasicDetails, and nothing here keeps
        ''' them in step.
        ''' </summary>
        Public Property EmployeeCode As String
        Public Property PayMonth As String
        Public Property EmployeeName As String
        Public Property QID As String
        Public Property Profession As String
        ''' <summary>
        ''' Not created here, unlike VoucherMainDetails, so it stays Nothing until assigned.
        ''' </summary>
        Public Property BasicDetails As SummarizedMainDetails
        Public Property HiringDate As Date?
        Public Property TerminationDate As Date?
        Public Property TerminationReason As String
        ''' <summary>
        ''' A nullable Boolean, so an unset value is distinct from False.
        ''' </summary>
        Public Property CancelTermination As Boolean?
        Public Property ApparentSalary As Decimal?
        Public Property ApparentHousing As Decimal?
        Public Property ApparentTransportation As Decimal?
        Public Property ApparentFood As Decimal?
        Public Property ApparentPhone As Decimal?
        Public Property ApparentCommission As Decimal?
        ''' <summary>
        ''' Stored rather than summed from the apparent components above, so whoever fills this
        ''' object keeps it consistent with them.
        ''' </summary>
        Public Property ApparentTotal As Decimal?
        Public Property PayModeActual As String
        ''' <summary>
        ''' Actual, Vacation, EndServiceWages, Gratuity and Severance all start as Nothing and need
        ''' a check before their fields are read.
        ''' </summary>
        Public Property Actual As MainDetails
        Public Property VacationOpening As Decimal?
        Public Property VacationDue As Decimal?
        Public Property VacationTaken As Decimal?
        Public Property VacationAverage As Decimal?
        Public Property PayModeVacation As String
        Public Property Vacation As MainDetails
        Public Property VacationSalary As Decimal?
        Public Property EndServiceWages As MainDetails
        Public Property Gratuity As MainDetails
        ''' <summary>
        ''' Its type inherits MainDetails, so it carries the same voucher line fields plus
        ''' CurrentTotal and CurrentHousing.
        ''' </summary>
        Public Property Severance As SeverancePayMainDetails
        ''' <summary>
        ''' LeftWorkDays and LeftDaysValue are stored side by side, and nothing here computes the
        ''' value from the days.
        ''' </summary>
        Public Property LeftWorkDays As Decimal?
        Public Property LeftDaysValue As Decimal?
        Public Property LastPayrollDate As Date?
        Public Property CalcWorkDays As Decimal?
    End Class
End Namespace
