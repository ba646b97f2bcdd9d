' An employee's and employer's social security share amounts of one share type, booked in a pay
' month, linked to the payroll row, month and share type.
Imports System.ComponentModel.DataAnnotations

Namespace Bayan.Entities
Public Class MonthlyPayrollSSShareDetail

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property PayMonth As String

    ''' <summary>
    ''' Kept apart from PayMonth, so a pay month can carry shares recorded for another month.
    ''' </summary>
    Public Property ForMonth As String

    Public Property EmployeeNumber As String

    Public Property ShareTypeCode As Integer

    Public Property EmployeeShareAmount As Nullable(Of Decimal)

    Public Property EmployerShareAmount As Nullable(Of Decimal)

    Public Overridable Property MonthlyPayroll As MonthlyPayroll

    Public Overridable Property PayrollMonth As PayrollMonth

    Public Overridable Property SSShareType As SSShareType

End Class
End Namespace
