Namespace Bayan.Entities
Public Class MonthlyPayrollAllowance

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property EmployeeNumber As String
    Public Property AllowanceCode As String

    Public Property AllowanceDays As Nullable(Of Decimal)
    ''' <summary>
    ''' New records start at 0 rather than Nothing; loaded rows keep whatever the database holds.
    ''' </summary>
    Public Property AllowanceAmount As Nullable(Of Decimal) = 0

    ''' <summary>
    ''' Calculated days and amount sit beside the entered pair, so both stay available.
    ''' </summary>
    Public Property CalculatedAllowanceDays As Nullable(Of Decimal)
    Public Property CalculatedAmount As Nullable(Of Decimal) = 0
    Public Property TotalAmount As Nullable(Of Decimal)
    Public Property OriginalAmount As Nullable(Of Decimal)
    Public Property ForMonth As String

    Public Overridable Property Allowance As Allowance
    Public Overridable Property MonthlyPayroll As MonthlyPayroll
    Public Overridable Property PayrollMonth As PayrollMonth

    ''' <summary>
    ''' The payroll amount of this allowance line, read from AllowanceAmount.
    ''' </summary>
    Public ReadOnly Property Amount As Nullable(Of Decimal)
        Get
            Return AllowanceAmount
        End Get
    End Property
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb.
    Public Property CostCenterCode As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb.
    Public Property ShiftCode As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb.
    Public Property CalculationCostCenterType As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb.
    Public Property CalculationResponsibilityCenterType As String
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollAllowances.vb.
    Public Property CalculationDepartmentType As String
    ''' <summary>
    ''' The allowance's fixed-income-tax flag, under the name the current month's part of PR.TaxableIncomeAndExemptions reads
    ''' it (its stored months read Allowance.FixedIncomeTax); False while the allowance is not loaded.
    ''' </summary>
    Public ReadOnly Property FixedIncomeTax As Boolean
        Get
            Return Allowance IsNot Nothing AndAlso Allowance.FixedIncomeTax
        End Get
    End Property
    ''' <summary>
    ''' The line's amount for the month, read from TotalAmount (PR.TaxableIncomeAndExemptions sums TotalAmount for the stored
    ''' months and this for the month being calculated).
    ''' </summary>
    Public ReadOnly Property MonthlyAmount As Nullable(Of Decimal)
        Get
            Return TotalAmount
        End Get
    End Property
    ''' <summary>
    ''' The line's fixed income tax (PR.MonthlyPayrollTaxCalculation adds it to the month's tax): TotalAmount at the allowance's
    ''' FixedIncomeTaxPercent when the allowance is taxable with fixed income tax, else 0.
    ''' </summary>
    Public ReadOnly Property FixedValue As Decimal
        Get
            If Not FixedIncomeTax OrElse Not Allowance.Taxable Then Return 0D
            Return TotalAmount.GetValueOrDefault * Allowance.FixedIncomeTaxPercent.GetValueOrDefault / 100D
        End Get
    End Property
    ' Read or written by 003_Raldano/src/Bayan/Business/PR/PR.MonthlyPayrollTaxCalculation.vb.
    Public Property FixedTaxableValue As Decimal
    ''' <summary>
    ''' The employee type of the payroll line (PR.MonthlyPayrollAllowances reads it per allowance line).
    ''' </summary>
    Public ReadOnly Property EmployeeType As EmployeeType
        Get
            Return If(MonthlyPayroll Is Nothing, Nothing, MonthlyPayroll.EmployeeType)
        End Get
    End Property
    ''' <summary>
    ''' The allowance's name and the payroll line's currency under the names the allowance list reads.
    ''' </summary>
    Public ReadOnly Property AllowanceDescription As String
        Get
            Return If(Allowance Is Nothing, Nothing, Allowance.AllowanceName)
        End Get
    End Property
    Public ReadOnly Property CurrencyCode As String
        Get
            Return If(MonthlyPayroll Is Nothing, Nothing, MonthlyPayroll.CurrencyCode)
        End Get
    End Property
    Public ReadOnly Property CurrencyName As String
        Get
            Return If(MonthlyPayroll Is Nothing OrElse MonthlyPayroll.Currency Is Nothing, Nothing, MonthlyPayroll.Currency.CurrencyName)
        End Get
    End Property
End Class

End Namespace
