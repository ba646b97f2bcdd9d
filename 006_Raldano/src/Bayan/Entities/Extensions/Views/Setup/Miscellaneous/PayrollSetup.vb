' Holds payroll settings for a cluster and property code pair as plain properties; nullable
' numeric fields stay Nothing until set, while Booleans and plain Integers start as False and
' zero.
Imports Raldano.Bayan.Entities
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.Views.Setup.Miscellaneous
Public Class PayrollSetup
    Property ClusterCode As String
    Property PropertyCode As String
    ''' <summary>
    ''' Decimal? rather than Decimal, so an unassigned minimum wage is Nothing, not zero.
    ''' </summary>
    Property MinimumWage As Decimal?
    Property DefaultPayslipFormat As String
    Property RegularDaysPerOffDay As Integer
    Property TerminationBankBranchCode As String
    Property AllowChangingDailyRateinCasualSheet As Boolean
    Property AllowFutureTerminationCalculation As Boolean
    Property VacationAdvancePaymentLoanTypeID As Integer?
    Property DefaultVacationAdvancePaymentFormat As String


    Property LoanSalaryMultiplier As Integer?
    Property UseVacationAdvancePayment As Boolean
    Property AdvanceMaximumPercent As Decimal?
    Property AdvanceMaximumPercentWithLoans As Decimal?

    Property CashBankBranchCode As String
    Property CheckBankBrachCode As String

    Property DefaultPayslipReportID As Integer?
    Property DefaultVacationAdvancePaymentReportID As Integer?
End Class
End Namespace
