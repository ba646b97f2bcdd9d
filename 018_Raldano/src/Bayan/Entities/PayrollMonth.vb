' Describes one pay month of a site: its date ranges, day totals, SCRate and SCAmount values, and
' the trial, posting and journal stamps, plus collections of the month's payroll, leave, loan, log
' and voucher records. Every collection starts as an empty HashSet, so callers can add to it
' without a null check, while the [Property] reference starts as Nothing. Several read-only
' members only rename stored values: PayStart returns StartDate, Month takes FirstDate.Month and
' MonthDays returns MonthPayrollDays. MainSetup reads through [Property], so that reference must
' be set before it is used.
Namespace Bayan.Entities
Public Class PayrollMonth

    Public Property ClusterCode As String
    Public Property PropertyCode As String

    Public Property PayMonth As String
    ''' <summary>
    ''' FirstDate/LastDate and StartDate/EndDate are two independent date pairs; Month reads
    ''' FirstDate while PayStart reads StartDate, and nothing in this class keeps the pairs equal or
    ''' in order.
    ''' </summary>
    Public Property FirstDate As DateTime
    Public Property LastDate As DateTime
    Public Property StartDate As DateTime
    Public Property EndDate As DateTime
    ''' <summary>
    ''' The pay month's start (PayslipReport.DataSourcesAndOptions.vb orders pay months by it), read from StartDate.
    ''' </summary>
    Public ReadOnly Property PayStart As DateTime
        Get
            ' Returns StartDate rather than FirstDate, so anything ordered by PayStart follows
            ' StartDate even where the two dates differ.
            Return StartDate
        End Get
    End Property
    ''' <summary>
    ''' Whole calendar days, kept apart from the Decimal day sums below; MonthDays exposes
    ''' MonthPayrollDays, not this value, so with 31 here and 30.5 in MonthPayrollDays, MonthDays
    ''' gives 30.5.
    ''' </summary>
    Public Property MonthCalendarDays As Integer
    Public Property MonthPayrollDays As Decimal  ' SUM(payroll_days) 
    Public Property MonthVacationDays As Decimal ' SUM(vacation_days)
    Public Property SCRate As Decimal?
    Public Property SCAmount As Decimal?
    Public Property LastTrialDate As DateTime?
    Public Property LastTrialBy As Integer?
    ''' <summary>
    ''' Posted, PostedOn and PostedBy are set independently; this class does not fill or clear the
    ''' stamp when the flag changes.
    ''' </summary>
    Public Property Posted As Boolean
    Public Property PostedOn As Date?
    Public Property PostedBy As Integer?

    Public Property LastJVDate As Date?
    Public Property LastJVBy As String
    Public Property PayrollCalculated As Boolean

    Public Overridable Property BOErrorLogs As ICollection(Of BOErrorLog) = New HashSet(Of BOErrorLog) '   byy
    Public Overridable Property CareerTerminations As ICollection(Of CareerTermination) = New HashSet(Of CareerTermination) '   byy
    Public Overridable Property EmployeeMovements As ICollection(Of EmployeeMovement) = New HashSet(Of EmployeeMovement) '   bym
    Public Overridable Property EmployeeTickets As ICollection(Of EmployeeTicket) = New HashSet(Of EmployeeTicket) '   bym
    Public Overridable Property EmployeeVacations As ICollection(Of EmployeeVacation) = New HashSet(Of EmployeeVacation) '   bym
    Public Overridable Property MonthlyExchangeRates As ICollection(Of MonthlyExchangeRate) = New HashSet(Of MonthlyExchangeRate) '   bym+
    Public Overridable Property MonthlyLeaves As ICollection(Of MonthlyLeaf) = New HashSet(Of MonthlyLeaf) '   bym

    Public Overridable Property MonthlyPayrolls As ICollection(Of MonthlyPayroll) = New HashSet(Of MonthlyPayroll) '   bym

    ''' <summary>
    ''' Has no initializer, so it is Nothing on a new instance until assigned; MainSetup depends on
    ''' it.
    ''' </summary>
    Public Overridable Property [Property] As [Property]

    Public Overridable Property MonthlyLatencies As ICollection(Of MonthlyLatency) = New HashSet(Of MonthlyLatency) '   bym
    Public Overridable Property TKPostings As ICollection(Of TKPosting) = New HashSet(Of TKPosting) '   bym
    Public Overridable Property LoanPayments As ICollection(Of LoanPayment) = New HashSet(Of LoanPayment) '   bym+ '   byy+

    Public Overridable Property EmployeePrepayments As ICollection(Of EmployeePrepayment) = New HashSet(Of EmployeePrepayment) '   bym

    '   byy
    Public Overridable Property MonthlyPayrollAllowances As ICollection(Of MonthlyPayrollAllowance) = New HashSet(Of MonthlyPayrollAllowance) '   bym
    Public Overridable Property MonthlyPayrollDeductions As ICollection(Of MonthlyPayrollDeduction) = New HashSet(Of MonthlyPayrollDeduction) '   bym
    Public Overridable Property MonthlyPayrollTaxCalculations As ICollection(Of MonthlyPayrollTaxCalculation) = New HashSet(Of MonthlyPayrollTaxCalculation) '   bym+
    Public Overridable Property Overtimes As ICollection(Of Overtime) = New HashSet(Of Overtime) '   bym
    Public Overridable Property MonthlyPayrollSSShareDetails As ICollection(Of MonthlyPayrollSSShareDetail) = New HashSet(Of MonthlyPayrollSSShareDetail) '   bym

    Public Overridable Property PayrollLogs As ICollection(Of PayrollLog) = New HashSet(Of PayrollLog)
    Public Overridable Property BOVouchers As ICollection(Of BOVoucher) = New HashSet(Of BOVoucher) '   byv+

    ''' <summary>
    ''' The calendar month (1 to 12) of this pay month, taken from FirstDate.
    ''' </summary>
    Public ReadOnly Property Month As Integer
        Get
            ' An unset FirstDate holds DateTime's default of 1 January of year 1, so Month then
            ' returns 1 rather than failing.
            Return FirstDate.Month
        End Get
    End Property
    ''' <summary>
    ''' The main setup of this pay month's site.
    ''' </summary>
    Public ReadOnly Property MainSetup As MainSetup
        Get
            ' Reads through [Property] with no null check: a NullReferenceException is thrown
            ' while [Property] is Nothing, and Nothing is returned when that site's MainSetup is
            ' unset.
            Return [Property].MainSetup
        End Get
    End Property
    ' Read or written by 008_Raldano/src/Bayan/Business/TK/Raldano.Bayan.Business.TK.vb.
    Public Property ID As Nullable(Of Integer)
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.TicketAccrualAndEntitlements.vb.
    Public Property ContractEndDate As Date
    ''' <summary>
    ''' The month's payroll days under the name the recurring allowance calculation reads.
    ''' </summary>
    Public ReadOnly Property MonthDays As Decimal
        Get
            Return MonthPayrollDays
        End Get
    End Property
End Class
End Namespace
