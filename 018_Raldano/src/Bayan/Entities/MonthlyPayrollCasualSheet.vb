' A casual worker's monthly sheet, linked to the payroll row: daily rate, regular and off days,
' total pay, and a separate SC daily rate and amount.
Namespace Bayan.Entities
Public Class MonthlyPayrollCasualSheet

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PayMonth As String
    Public Property EmployeeNumber As String

    Public Property DailyRate As Nullable(Of Decimal)
    Public Property RegularDays As Nullable(Of Decimal)
    Public Property OffDays As Nullable(Of Decimal)
    Public Property TotalPay As Nullable(Of Decimal)
    ''' <summary>
    ''' SCDailyRate and SCAmount start at 0, while the other amounts start as Nothing.
    ''' </summary>
    Public Property SCDailyRate As Nullable(Of Decimal) = 0
    Public Property SCAmount As Nullable(Of Decimal) = 0

    Public Overridable Property MonthlyPayroll As MonthlyPayroll
End Class

End Namespace
