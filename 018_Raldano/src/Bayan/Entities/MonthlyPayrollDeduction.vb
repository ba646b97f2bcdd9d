Imports System.ComponentModel.DataAnnotations

Namespace Bayan.Entities
Public Class MonthlyPayrollDeduction

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property PayMonth As String

    Public Property EmployeeNumber As String

    Public Property DeductionCode As String

    ''' <summary>
    ''' New records start these amounts at 0, while TotalAmount and both day counts start as Nothing
    ''' until set.
    ''' </summary>
    Public Property DeductionAmount As Nullable(Of Decimal) = 0

    Public Property CalculatedAmount As Nullable(Of Decimal) = 0

    Public Property TotalAmount As Nullable(Of Decimal)

    Public Property EmployerShareAmount As Nullable(Of Decimal) = 0

    Public Property DeductionDays As Nullable(Of Decimal)

    Public Property CalculatedDeductionDays As Nullable(Of Decimal)

    Public Property ForMonth As String

    ''' <summary>
    ''' Overridable lets Entity Framework proxies lazy-load these related records.
    ''' </summary>
    Public Overridable Property Deduction As Deduction

    Public Overridable Property MonthlyPayroll As MonthlyPayroll

    Public Overridable Property PayrollMonth As PayrollMonth


    ''' <summary>
    ''' The payroll amount of this deduction line, read from DeductionAmount.
    ''' </summary>
    Public ReadOnly Property Amount As Nullable(Of Decimal)
        Get
            Return DeductionAmount
        End Get
    End Property
    ''' <summary>
    ''' The payslip's deduction value and count (PayslipReport.DataSourcesAndOptions.vb), read from TotalAmount and DeductionDays.
    ''' </summary>
    Public ReadOnly Property DeductionValue As Nullable(Of Decimal)
        Get
            Return TotalAmount
        End Get
    End Property
    Public ReadOnly Property Count As Nullable(Of Decimal)
        Get
            Return DeductionDays
        End Get
    End Property
    ''' <summary>
    ''' The employee's full name, read from the payroll row's employee.
    ''' </summary>
    Public ReadOnly Property FullName As String
        Get
            If MonthlyPayroll Is Nothing OrElse MonthlyPayroll.Employee Is Nothing Then Return Nothing
            Return MonthlyPayroll.Employee.EmployeeFullName
        End Get
    End Property
    ''' <summary>
    ''' The name of the payroll row's occupation.
    ''' </summary>
    Public ReadOnly Property EmployeeOccupationDesc As String
        Get
            If MonthlyPayroll Is Nothing OrElse MonthlyPayroll.Occupation Is Nothing Then Return Nothing
            Return MonthlyPayroll.Occupation.OccupationName
        End Get
    End Property
    ''' <summary>
    ''' The employee's nationality code.
    ''' </summary>
    Public ReadOnly Property EmployeeNationality As String
        Get
            If MonthlyPayroll Is Nothing OrElse MonthlyPayroll.Employee Is Nothing Then Return Nothing
            Return MonthlyPayroll.Employee.NationalityCode
        End Get
    End Property
    ''' <summary>
    ''' The employee's start (hire) date.
    ''' </summary>
    Public ReadOnly Property EmployeeHireDate As Nullable(Of Date)
        Get
            If MonthlyPayroll Is Nothing OrElse MonthlyPayroll.Employee Is Nothing Then Return Nothing
            Return MonthlyPayroll.Employee.StartDate
        End Get
    End Property
    ''' <summary>
    ''' The month's unpaid vacation days of the payroll row.
    ''' </summary>
    Public ReadOnly Property EmployeeUnpaidLeave As Nullable(Of Decimal)
        Get
            If MonthlyPayroll Is Nothing Then Return Nothing
            Return MonthlyPayroll.UnpaidVacationDays
        End Get
    End Property
    ''' <summary>
    ''' The deduction's name.
    ''' </summary>
    Public ReadOnly Property DeductionTitle As String
        Get
            If Deduction Is Nothing Then Return Nothing
            Return Deduction.DeductionName
        End Get
    End Property
    ''' <summary>
    ''' Whether the payroll row's salary is suspended.
    ''' </summary>
    Public ReadOnly Property StopSalary As Nullable(Of Boolean)
        Get
            If MonthlyPayroll Is Nothing Then Return Nothing
            Return MonthlyPayroll.SuspendSalary
        End Get
    End Property
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.MonthlyPayrollDeductions.vb.
    Public Property EmployeeGroup As String
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.MonthlyPayrollDeductions.vb.
    Public Property DeductionDesc As String
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.MonthlyPayrollDeductions.vb.
    Public Property AddToPayroll As Nullable(Of Boolean)
End Class
End Namespace
