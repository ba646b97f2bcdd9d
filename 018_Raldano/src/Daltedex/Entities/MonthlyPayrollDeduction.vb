Imports System.ComponentModel.DataAnnotations

Namespace Daltedex.Entities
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
    ''' The payroll amount of this deduction line, read from DeductionAmount (0 when it has none).
    ''' </summary>
    Public ReadOnly Property Amount As Decimal
        Get
            Return DeductionAmount.GetValueOrDefault
        End Get
    End Property

End Class
End Namespace
