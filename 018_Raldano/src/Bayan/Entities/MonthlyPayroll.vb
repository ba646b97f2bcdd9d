' Holds one employee's payroll line for one pay month: identifying codes, day counts, salary and
' tax figures, status flags, and links to related records and child collections such as
' allowances, deductions, vacations and tax calculations. Some day, total and flag fields start at
' zero or False, while others stay Nothing until assigned. The read-only properties at the end are
' worked out on each read from the linked PayrollMonth and Employee, so those links must be loaded
' first. LastDate, Year and Month raise a NullReferenceException when PayrollMonth is Nothing,
' whereas Closed, FromDate and ToDate return False or an empty value instead.
Namespace Bayan.Entities
Public Class MonthlyPayroll
    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property PayMonth As String

    Public Property EmployeeNumber As String

    Public Property UnitID As Nullable(Of Integer)

    Public Property EmployeeTypeCode As String

    Public Property OccupationCode As String

    Public Property GradeCode As String

    Public Property TotalDays As Nullable(Of Decimal)

    ''' <summary>
    ''' These day counts start at zero, not Nothing. In VB, arithmetic with a Nothing nullable
    ''' yields Nothing, so PaidDays and WorkingDays, which have no default, stay Nothing until set.
    ''' </summary>
    Public Property PaidVacationDays As Nullable(Of Decimal) = New Nullable(Of Decimal)(Decimal.Zero)

    Public Property DueDays As Nullable(Of Decimal) = New Nullable(Of Decimal)(Decimal.Zero)

    Public Property UnpaidVacationDays As Nullable(Of Decimal) = New Nullable(Of Decimal)(Decimal.Zero)

    Public Property PaidDays As Nullable(Of Decimal)

    Public Property WorkingDays As Nullable(Of Decimal)

    Public Property SCPoints As Nullable(Of Decimal)

    Public Property ActualSCPoints As Nullable(Of Decimal)

    Public Property CurrencyCode As String

    ''' <summary>
    ''' ExchangeRate is a Double while the money fields are Decimal, so combining them needs an
    ''' explicit conversion.
    ''' </summary>
    Public Property ExchangeRate As Nullable(Of Double)

    Public Property BasicSalary As Nullable(Of Decimal)

    Public Property ActualBasicSalary As Nullable(Of Decimal)

    Public Property DueSalary As Nullable(Of Decimal)

    ''' <summary>
    ''' The allowance totals start at zero, so a new line reads as having none rather than an
    ''' unknown amount.
    ''' </summary>
    Public Property TotalAllowances As Nullable(Of Decimal) = New Nullable(Of Decimal)(Decimal.Zero)

    Public Property TotalInkindAllowances As Nullable(Of Decimal) = New Nullable(Of Decimal)(Decimal.Zero)

    Public Property GrossSalary As Nullable(Of Decimal)

    Public Property TotalDeductions As Nullable(Of Decimal) = New Nullable(Of Decimal)(Decimal.Zero)

    Public Property NetSalary As Nullable(Of Decimal)

    Public Property TaxableIncome As Nullable(Of Decimal) = New Nullable(Of Decimal)(Decimal.Zero)

    Public Property IncomeTax As Nullable(Of Decimal) = New Nullable(Of Decimal)(Decimal.Zero)

    Public Property Notes As String

    ''' <summary>
    ''' Calculated, Terminated and SuspendSalary default to False rather than Nothing, so a new line
    ''' reads as uncalculated, active and payable.
    ''' </summary>
    Public Property Calculated As Nullable(Of Boolean) = New Nullable(Of Boolean)(False)

    Public Property DueVacationDays As Nullable(Of Decimal)

    Public Property Terminated As Nullable(Of Boolean) = New Nullable(Of Boolean)(False)

    Public Property SSSalary As Nullable(Of Decimal)

    Public Property SuspendSalary As Nullable(Of Boolean) = New Nullable(Of Boolean)(False)

    Public Property BankBranchCode As String

    Public Property SSEnrollmentDate As Nullable(Of Date)

    Public Property SSDays As Nullable(Of Decimal)

    Public Property MonthPayrollDays As Nullable(Of Decimal)

    Public Property PayrollUnitPropertyCode As String

    ''' <summary>
    ''' Unlike the nullable UnitID, PayrollUnitID is a plain Integer and reads 0 when never set.
    ''' </summary>
    Public Property PayrollUnitID As Integer

    Public Property IndemnitySalary As Nullable(Of Decimal)

    Public Property APVOFDays As Nullable(Of Decimal) = New Nullable(Of Decimal)(Decimal.Zero)

    Public Property UPVOFDays As Nullable(Of Decimal) = New Nullable(Of Decimal)(Decimal.Zero)

    Public Property Precalculated As Boolean

    Public Overridable Property AdminUnit As AdminUnit

    Public Overridable Property Employee As Employee

    Public Overridable Property EmployeeType As EmployeeType

    Public Overridable Property Grade As Grade

    Public Overridable Property Occupation As Occupation

    ''' <summary>
    ''' Child collections start as empty HashSets, so items can be added on a new instance without a
    ''' null check. A HashSet ignores an item equal to one it already holds.
    ''' </summary>
    Public Overridable Property MonthlyPayrollAccrualPayments As ICollection(Of MonthlyPayrollAccrualPayment) = New HashSet(Of MonthlyPayrollAccrualPayment)

    Public Overridable Property MonthlyPayrollAdvances As ICollection(Of MonthlyPayrollAdvance) = New HashSet(Of MonthlyPayrollAdvance)

    Public Overridable Property MonthlyPayrollAllowances As ICollection(Of MonthlyPayrollAllowance) = New HashSet(Of MonthlyPayrollAllowance)

    ''' <summary>
    ''' The casual sheet and labor sheet are single references rather than collections and may be
    ''' Nothing.
    ''' </summary>
    Public Overridable Property MonthlyPayrollCasualSheet As MonthlyPayrollCasualSheet

    Public Overridable Property MonthlyPayrollCityLedgers As ICollection(Of MonthlyPayrollCityLedger) = New HashSet(Of MonthlyPayrollCityLedger)

    Public Overridable Property MonthlyPayrollDeductions As ICollection(Of MonthlyPayrollDeduction) = New HashSet(Of MonthlyPayrollDeduction)

    Public Overridable Property MonthlyPayrollLaborSheet As MonthlyPayrollLaborSheet

    Public Overridable Property MonthlyPayrollTaxCalculations As ICollection(Of MonthlyPayrollTaxCalculation) = New HashSet(Of MonthlyPayrollTaxCalculation)

    Public Overridable Property MonthlyPayrollVacations As ICollection(Of MonthlyPayrollVacation) = New HashSet(Of MonthlyPayrollVacation)

    Public Overridable Property PayrollMonth As PayrollMonth

    Public Overridable Property MonthlyPayrollTickets As ICollection(Of MonthlyPayrollTicket) = New HashSet(Of MonthlyPayrollTicket)

    Public Overridable Property Currency As Currency

    Public Overridable Property BankBranch As BankBranch

    Public Overridable Property MonthlyPayrollSSShareDetails As ICollection(Of MonthlyPayrollSSShareDetail) = New HashSet(Of MonthlyPayrollSSShareDetail)

    Public Overridable Property MonthlyPayrollBankTransfers As ICollection(Of MonthlyPayrollBankTransfer) = New HashSet(Of MonthlyPayrollBankTransfer)

    Public Overridable Property BOVoucherDetails As ICollection(Of BOVoucherDetail) = New HashSet(Of BOVoucherDetail)

    ''' <summary>
    ''' The last date of this payroll line's pay month.
    ''' </summary>
    Public ReadOnly Property LastDate As Date
        Get
            ' There is no guard here, so reading LastDate with PayrollMonth unset raises an error,
            ' unlike Closed below.
            Return PayrollMonth.LastDate
        End Get
    End Property

    ''' <summary>
    ''' True once this payroll line's month is closed, that is posted.
    ''' </summary>
    Public ReadOnly Property Closed As Boolean
        Get
            ' AndAlso stops at the missing month, so a line without a loaded PayrollMonth reads as
            ' not closed.
            Return PayrollMonth IsNot Nothing AndAlso PayrollMonth.Posted
        End Get
    End Property
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.ProfileSocialSecurityAndMonthClosure.vb.
    Public Property LastCalculationDate As Nullable(Of DateTime)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.ProfileSocialSecurityAndMonthClosure.vb.
    Public Property MonthlyNetPay As Nullable(Of Decimal)
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.FutureAllowancesAndDeductions.vb.
    Public Property BonuseAllowanceCode As String
    ''' <summary>
    ''' The payroll line's period and month under the names the voucher reports read them by.
    ''' </summary>
    Public ReadOnly Property FromDate As Nullable(Of Date)
        Get
            ' When no month is loaded, this returns an empty Nullable(Of Date) rather than
            ' raising. It reads StartDate and EndDate, while Year, Month and LastDate read
            ' FirstDate and LastDate.
            Return If(PayrollMonth Is Nothing, New Nullable(Of Date), PayrollMonth.StartDate)
        End Get
    End Property
    Public ReadOnly Property ToDate As Nullable(Of Date)
        Get
            Return If(PayrollMonth Is Nothing, New Nullable(Of Date), PayrollMonth.EndDate)
        End Get
    End Property
    Public ReadOnly Property Year As Integer
        Get
            ' Year and Month both come from FirstDate; for example, a FirstDate in the third month
            ' gives Month 3. Neither property guards against a missing PayrollMonth.
            Return PayrollMonth.FirstDate.Year
        End Get
    End Property
    Public ReadOnly Property Month As Integer
        Get
            Return PayrollMonth.FirstDate.Month
        End Get
    End Property
    Public ReadOnly Property EmployeeCode As String
        Get
            ' This returns EmployeeNumber on each read, so a later change to EmployeeNumber shows
            ' here too.
            Return EmployeeNumber
        End Get
    End Property
    ''' <summary>
    ''' The net salary under the name the middle management sheet reads.
    ''' </summary>
    Public ReadOnly Property NetTotal As Nullable(Of Decimal)
        Get
            ' This simply passes NetSalary through, including Nothing when the net has not been
            ' set.
            Return NetSalary
        End Get
    End Property
    ''' <summary>
    ''' The employee's entitlement of a vacation type that the back office maps (the vacation
    ''' vouchers cost only those types); Nothing when the employee has none.
    ''' </summary>
    Public ReadOnly Property EmployeeVacationEntitlement As EmployeeVacationEntitlement
        Get
            ' Only a missing Employee is guarded; the entitlement collection on it is read as it
            ' stands.
            If Employee Is Nothing Then Return Nothing
            ' This returns the first entitlement, in the collection's own order, whose
            ' VacationType is present and needs back-office mapping. With several matches the
            ' order decides which one is returned, and with none it returns Nothing.
            Return Employee.EmployeeVacationEntitlements.FirstOrDefault(Function(E) E.VacationType IsNot Nothing AndAlso E.VacationType.RequiresBOMapping)
        End Get
    End Property
End Class
End Namespace
