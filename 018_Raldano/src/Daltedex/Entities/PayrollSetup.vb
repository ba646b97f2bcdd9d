' Holds a property's payroll settings: master currency, minimum wage, regular days per off day,
' and switches for multi-currency, retroactive and mid-month increases, casual sheet daily rates,
' future termination calculation, vacation advance payments and bank list export. It also
' references the termination, cash and check bank branches, a loan type and the default payslip
' and vacation advance payment reports.
Namespace Daltedex.Entities
Public Class PayrollSetup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property MasterCurrencyCode As String
    Public Property MinimumWage As Nullable(Of Decimal)
    ''' <summary>
    ''' A plain Integer that is 0 on a new object, so any code dividing by it has to handle zero.
    ''' </summary>
    Public Property RegularDaysPerOffDay As Integer
    Public Property TerminationBankBranchCode As String
    Public Property UseMutiCurrency As Boolean
    Public Property UseRetroactiveIncreases As Boolean
    Public Property ApplyMidMonthIncreaseToBasicSalary As Boolean
    Public Property AllowChangingDailyRateinCasualSheet As Boolean
    Public Property AllowFutureTerminationCalculation As Boolean
    Public Property VacationAdvancePaymentLoanTypeID As Nullable(Of Integer)
    ''' <summary>
    ''' Nullable, so it is Nothing when no multiplier is set.
    ''' </summary>
    Public Property LoanSalaryMultiplier As Nullable(Of Integer)
    Public Property UseVacationAdvancePayment As Boolean
    ''' <summary>
    ''' Starts True, while every other Boolean here starts False.
    ''' </summary>
    Public Property AllowExportingBankPayrollList As Boolean = True
    Public Property CashBankBranchCode As String
    Public Property CheckBankBranchCode As String

    Public Property DefaultPayslipReportID As Nullable(Of Integer)
    Public Property DefaultVacationAdvancePaymentReportID As Nullable(Of Integer)

    Public Overridable Property VacationAdvancePaymentLoanType As LoanType
    Public Overridable Property [Property] As [Property]
    Public Overridable Property Currency As Currency
    ''' <summary>
    ''' Three separate BankBranch references, one each for the termination, cash and check branch
    ''' code fields.
    ''' </summary>
    Public Overridable Property TerminationBankBranch As BankBranch
    Public Overridable Property CashBankBranch As BankBranch
    Public Overridable Property CheckBankBranch As BankBranch
    Public Overridable Property DefaultVacationAdvancePaymentReport As CustomReport
    Public Overridable Property DefaultPayslipReport As CustomReport

End Class
End Namespace
