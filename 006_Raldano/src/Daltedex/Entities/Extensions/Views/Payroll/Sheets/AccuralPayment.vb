Namespace Daltedex.Entities.Extensions.Views.Payroll.Sheets
    ''' <summary>
    ''' Holds one row of an accrual payment sheet on top of the fields inherited from BasicDetails.
    ''' Every member is a settable auto-property with no logic, so each value is whatever the
    ''' filling code assigns.
    ''' </summary>
    Public Class AccuralPayment
        Inherits BasicDetails
        Property VacationTypeCode As String
        Property VacationTypeName As String
        Property VacationTypeNameAlternate As String
        Property PaidDays As Decimal
        Property PayRate As Decimal
        ''' <summary>
        ''' Nullable unlike PayRate, so callers must handle a vacation type with no rate.
        ''' </summary>
        Property VacationTypePayRate As Decimal?
        ''' <summary>
        ''' Amount is stored as given. Nothing in this class derives it from PaidDays and PayRate,
        ''' so the three values can disagree.
        ''' </summary>
        Property Amount As Decimal
        Property AccruedDays As Decimal
        Property RecordID As Integer
        ' Filled by 003_Raldano/src/Daltedex/Business/PR/PR.MonthlyAccrualPayments.vb and PR.TerminationCalculation.vb.
        Property PayrollMonthIsClosed As Boolean
        Property CurrentPayrollMonth As String
        Property EmployeeName As String
        Property BankAccountNumber As String
        Property AccrualType As String
        Property PaymentType As String
        Property MonthDaysCode As String
        ''' <summary>
        ''' WorkingDays and PaymentSalary are nullable, so when they are unset they read as Nothing.
        ''' Days and ApproximatedDays below are not nullable and read as 0 instead.
        ''' </summary>
        Property WorkingDays As Decimal?
        Property PaymentSalary As Decimal?
        Property Days As Decimal
        Property ApproximatedDays As Decimal
        ''' <summary>
        ''' Selected defaults to False until a caller sets it.
        ''' </summary>
        Property Selected As Boolean
    End Class
End Namespace
