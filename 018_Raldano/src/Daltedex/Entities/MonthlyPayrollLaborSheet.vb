' Holds one employee's labor sheet for a pay month: hourly rate, regular and off hours, extra
' hours and their pay, and a stored total. It also exposes the linked payroll's employee and the
' extra-hours rate under a second name.
Imports System.ComponentModel.DataAnnotations

Namespace Daltedex.Entities
Public Class MonthlyPayrollLaborSheet

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property PayMonth As String

    Public Property EmployeeNumber As String

    Public Property HourlyRate As Nullable(Of Decimal)

    Public Property RegularHours As Nullable(Of Decimal)

    ''' <summary>
    ''' OffHours is the only non-nullable amount here, so it reads zero rather than Nothing when
    ''' unset.
    ''' </summary>
    Public Property OffHours As Decimal

    Public Property RegularPay As Nullable(Of Decimal)

    Public Property XHRate As Nullable(Of Decimal)

    Public Property ExtraHours As Nullable(Of Decimal)

    Public Property ExtraPay As Nullable(Of Decimal)

    Public Property TotalPay As Nullable(Of Decimal)

    Public Overridable Property MonthlyPayroll As MonthlyPayroll

    ''' <summary>
    ''' The sheet's employee and extra-hours rate under the names the labor sheet view reads.
    ''' </summary>
    Public ReadOnly Property Employee As Employee
        Get
            ' Returns Nothing instead of throwing when no payroll is linked.
            Return If(MonthlyPayroll Is Nothing, Nothing, MonthlyPayroll.Employee)
        End Get
    End Property
    Public ReadOnly Property ExtraHoursRate As Nullable(Of Decimal)
        Get
            ' A plain pass-through, so this value changes only through XHRate.
            Return XHRate
        End Get
    End Property
End Class
End Namespace
