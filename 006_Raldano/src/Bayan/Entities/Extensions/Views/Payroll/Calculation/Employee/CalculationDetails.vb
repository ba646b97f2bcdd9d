Namespace Bayan.Entities.Extensions.Views.Payroll.Calculation.Employee
    ''' <summary>
    ''' One allowance line of a calculation. Unlike DeductionDetails it also keeps
    ''' OriginalRecurringAmount, which the total does not use.
    ''' </summary>
    Public Class AllowanceDetails

#Region "Properties"

        ''' <summary>
        ''' Gets or sets for month.
        ''' </summary>
        ''' <value>
        ''' For month.
        ''' </value>
        Public Property ForMonth As String

        ''' <summary>
        ''' Gets or sets the allowance code.
        ''' </summary>
        ''' <value>
        ''' The allowance code.
        ''' </value>
        Public Property AllowanceCode As String

        ''' <summary>
        ''' Gets or sets the name of the allowance.
        ''' </summary>
        ''' <value>
        ''' The name of the allowance.
        ''' </value>
        Public Property AllowanceName As String

        ''' <summary>
        ''' Gets or sets the name of the allowance alternate.
        ''' </summary>
        ''' <value>
        ''' The name of the allowance alternate.
        ''' </value>
        Public Property AllowanceNameAlternate As String

        ''' <summary>
        ''' Gets or sets the amount of the non recurring.
        ''' </summary>
        ''' <value>
        ''' The amount of the non recurring.
        ''' </value>
        Public Property NonRecurringAmount As Decimal

        ''' <summary>
        ''' Gets or sets the recurring days.
        ''' </summary>
        ''' <value>
        ''' The recurring days.
        ''' </value>
        Public Property RecurringDays As Decimal

        ''' <summary>
        ''' Gets or sets the original recurring amount.
        ''' </summary>
        ''' <value>
        ''' The original recurring amount.
        ''' </value>
        Public Property OriginalRecurringAmount As Decimal

        ''' <summary>
        ''' Gets or sets the calculated days.
        ''' </summary>
        ''' <value>
        ''' The calculated days.
        ''' </value>
        Public Property CalculatedDays As Decimal

        ''' <summary>
        ''' Gets or sets the amount of the calculated.
        ''' </summary>
        ''' <value>
        ''' The amount of the calculated.
        ''' </value>
        Public Property CalculatedAmount As Decimal

        ''' <summary>
        ''' Gets the total amount.
        ''' </summary>
        ''' <value>
        ''' The total amount.
        ''' </value>
        Public ReadOnly Property TotalAmount As Decimal
            Get
                ' TotalAmount is recomputed on every read as NonRecurringAmount plus
                ' CalculatedAmount, for example 150.00 + 800.00 = 950.00. OriginalRecurringAmount,
                ' RecurringDays and CalculatedDays are not part of the total. The property has no
                ' setter, so a change to either summed amount shows up in the total at once. A
                ' Decimal sum past its range throws OverflowException.
                Return Me.NonRecurringAmount + Me.CalculatedAmount
            End Get
        End Property

#End Region

    End Class
    ''' <summary>
    ''' Holds the full breakdown of one salary calculation. No constructor creates the lists, so
    ''' each list and both detail objects are Nothing until assigned, and callers must check before
    ''' iterating. Cash and in-kind allowances share the AllowanceDetails type and are told apart
    ''' only by which list holds them. The totals in MainDetails are stored values, not sums of
    ''' these lists, so nothing here keeps them in step.
    ''' </summary>
    Public Class CalculationDetails


#Region "Properties"

        ''' <summary>
        ''' Gets or sets the salary details.
        ''' </summary>
        ''' <value>
        ''' The salary details.
        ''' </value>
        Public Property SalaryDetails As SalaryDetails

        ''' <summary>
        ''' Gets or sets the cash allowances list.
        ''' </summary>
        ''' <value>
        ''' The cash allowances list.
        ''' </value>
        Public Property CashAllowancesList As List(Of AllowanceDetails)

        ''' <summary>
        ''' Gets or sets the inkind allowances list.
        ''' </summary>
        ''' <value>
        ''' The inkind allowances list.
        ''' </value>
        Public Property InkindAllowancesList As List(Of AllowanceDetails)

        ''' <summary>
        ''' Gets or sets the deduction details list.
        ''' </summary>
        ''' <value>
        ''' The deduction details list.
        ''' </value>
        Public Property DeductionDetailsList As List(Of DeductionDetails)

        ''' <summary>
        ''' Gets or sets the vacation details list.
        ''' </summary>
        ''' <value>
        ''' The vacation details list.
        ''' </value>
        Public Property VacationDetailsList As List(Of VacationDetails)

        ''' <summary>
        ''' Gets or sets the tax details list.
        ''' </summary>
        ''' <value>
        ''' The tax details list.
        ''' </value>
        Public Property TaxDetailsList As List(Of TaxDetails)

        ''' <summary>
        ''' Gets or sets the main details.
        ''' </summary>
        ''' <value>
        ''' The main details.
        ''' </value>
        Public Property MainDetails As MainDetails

#End Region

    End Class
    ''' <summary>
    ''' One deduction line of a calculation. Unlike AllowanceDetails it has no
    ''' OriginalRecurringAmount.
    ''' </summary>
    Public Class DeductionDetails

#Region "Properties"

        ''' <summary>
        ''' Gets or sets for month.
        ''' </summary>
        ''' <value>
        ''' For month.
        ''' </value>
        Public Property ForMonth As String

        ''' <summary>
        ''' Gets or sets the deduction code.
        ''' </summary>
        ''' <value>
        ''' The deduction code.
        ''' </value>
        Public Property DeductionCode As String

        ''' <summary>
        ''' Gets or sets the name of the deduction.
        ''' </summary>
        ''' <value>
        ''' The name of the deduction.
        ''' </value>
        Public Property DeductionName As String

        ''' <summary>
        ''' Gets or sets the name of the deduction alternate.
        ''' </summary>
        ''' <value>
        ''' The name of the deduction alternate.
        ''' </value>
        Public Property DeductionNameAlternate As String

        ''' <summary>
        ''' Gets or sets the amount of the non recurring.
        ''' </summary>
        ''' <value>
        ''' The amount of the non recurring.
        ''' </value>
        Public Property NonRecurringAmount As Decimal

        ''' <summary>
        ''' Gets or sets the recurring days.
        ''' </summary>
        ''' <value>
        ''' The recurring days.
        ''' </value>
        Public Property RecurringDays As Decimal

        ''' <summary>
        ''' Gets or sets the calculated days.
        ''' </summary>
        ''' <value>
        ''' The calculated days.
        ''' </value>
        Public Property CalculatedDays As Decimal

        ''' <summary>
        ''' Gets or sets the amount of the calculated.
        ''' </summary>
        ''' <value>
        ''' The amount of the calculated.
        ''' </value>
        Public Property CalculatedAmount As Decimal

        ''' <summary>
        ''' Gets the total amount.
        ''' </summary>
        ''' <value>
        ''' The total amount.
        ''' </value>
        Public ReadOnly Property TotalAmount As Decimal
            Get
                ' The deduction total works the same way, for example 50.00 + 300.00 = 350.00.
                ' Both amounts are added as stored with no sign applied, so a deduction line's
                ' total carries whatever sign its parts have. RecurringDays and CalculatedDays do
                ' not enter the sum.
                Return Me.NonRecurringAmount + Me.CalculatedAmount
            End Get
        End Property

#End Region

    End Class
    ''' <summary>
    ''' Header figures for a calculation. ActualBasicSalary, TotalCashAllowances, GrossSalary,
    ''' TotalDeductions and NetSalary are each set on their own, and this class enforces no
    ''' arithmetic between them. TerminationDate and TerminationCalculationDate are nullable and may
    ''' be absent independently of each other.
    ''' </summary>
    Public Class MainDetails
        Inherits Sheets.BasicDetails

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The header figures of one monthly payroll line, with its employee's names, state and
        ''' termination date and its unit's and currency's names. Amounts that are Nothing read 0.
        ''' </summary>
        Public Sub New(MonthlyPayroll As Entities.MonthlyPayroll)
            MyBase.New(MonthlyPayroll.Employee)
            PayMonth = MonthlyPayroll.PayMonth
            If MonthlyPayroll.UnitID.HasValue Then UnitID = MonthlyPayroll.UnitID.Value
            If MonthlyPayroll.AdminUnit IsNot Nothing Then
                UnitName = MonthlyPayroll.AdminUnit.UnitName
                UnitNameAlternate = MonthlyPayroll.AdminUnit.UnitNameAlternate
            End If
            BasicSalary = MonthlyPayroll.BasicSalary.GetValueOrDefault
            EmployeeStateCode = MonthlyPayroll.Employee.EmployeeStateCode
            SuspendSalary = MonthlyPayroll.SuspendSalary.GetValueOrDefault
            OnVacation = MonthlyPayroll.Employee.OnVacation
            CurrencyCode = MonthlyPayroll.CurrencyCode
            If MonthlyPayroll.Currency IsNot Nothing Then
                CurrencyName = MonthlyPayroll.Currency.CurrencyName
                CurrencyNameAlternate = MonthlyPayroll.Currency.CurrencyNameAlternate
            End If
            ActualBasicSalary = MonthlyPayroll.ActualBasicSalary.GetValueOrDefault
            TotalCashAllowances = MonthlyPayroll.TotalAllowances.GetValueOrDefault
            GrossSalary = MonthlyPayroll.GrossSalary.GetValueOrDefault
            TotalDeductions = MonthlyPayroll.TotalDeductions.GetValueOrDefault
            NetSalary = MonthlyPayroll.NetSalary.GetValueOrDefault
            Notes = MonthlyPayroll.Notes
            Calculated = MonthlyPayroll.Calculated.GetValueOrDefault
            TerminationDate = MonthlyPayroll.Employee.TerminationDate
        End Sub

#Region "Properties"

        ''' <summary>
        ''' Gets or sets the currency code.
        ''' </summary>
        ''' <value>
        ''' The currency code.
        ''' </value>
        Public Property CurrencyCode As String

        ''' <summary>
        ''' Gets or sets the name of the currency.
        ''' </summary>
        ''' <value>
        ''' The name of the currency.
        ''' </value>
        Public Property CurrencyName As String

        ''' <summary>
        ''' Gets or sets the name of the currency alternate.
        ''' </summary>
        ''' <value>
        ''' The name of the currency alternate.
        ''' </value>
        Public Property CurrencyNameAlternate As String

        ''' <summary>
        ''' Gets or sets the actual basic salary.
        ''' </summary>
        ''' <value>
        ''' The actual basic salary.
        ''' </value>
        Public Property ActualBasicSalary As Decimal

        ''' <summary>
        ''' Gets or sets the total cash allowances.
        ''' </summary>
        ''' <value>
        ''' The total cash allowances.
        ''' </value>
        Public Property TotalCashAllowances As Decimal

        ''' <summary>
        ''' Gets or sets the gross salary.
        ''' </summary>
        ''' <value>
        ''' The gross salary.
        ''' </value>
        Public Property GrossSalary As Decimal

        ''' <summary>
        ''' Gets or sets the total deductions.
        ''' </summary>
        ''' <value>
        ''' The total deductions.
        ''' </value>
        Public Property TotalDeductions As Decimal

        ''' <summary>
        ''' Gets or sets the net salary.
        ''' </summary>
        ''' <value>
        ''' The net salary.
        ''' </value>
        Public Property NetSalary As Decimal

        ''' <summary>
        ''' Gets or sets the notes.
        ''' </summary>
        ''' <value>
        ''' The notes.
        ''' </value>
        Public Property Notes As String

        ''' <summary>
        ''' Gets or sets a value indicating whether [calculated].
        ''' </summary>
        ''' <value>
        ''' <c>true</c> if [calculated]; otherwise, <c>false</c>.
        ''' </value>
        Public Property Calculated As Boolean

        ''' <summary>
        ''' Gets or sets the termination date.
        ''' </summary>
        ''' <value>
        ''' The termination date.
        ''' </value>
        Public Property TerminationDate As Date?

        ''' <summary>
        ''' Gets or sets the termination calculation date.
        ''' </summary>
        ''' <value>
        ''' The termination calculation date.
        ''' </value>
        Public Property TerminationCalculationDate As Date?

#End Region

    End Class
End Namespace
