' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/MonthlySubtractiveHoursView.vb (the sibling line's report base), in the Bayan types.
Imports System.Linq.Expressions

Namespace Bayan.Business.Reports.ReportViews
Public Class MonthlySubtractiveHoursView
    Inherits EmployeeView
    Public Property TotalLateArrivalHours As Decimal
    Public Property TotalSkipHours As Decimal
    Public Property TotalEarlyDeparture As Decimal
    Public Property TotalDeductedHours As Decimal
    Public Property TotalSubtractiveHours As Decimal
    ''' <summary>
    ''' Stored, not computed: e.g. 10.5 subtractive less 2 deducted should give 8.5.
    ''' </summary>
    Public Property ActualTotalSubtractiveHours As Decimal 'TotalSubtractiveHours - TotalDeductedHours
End Class
End Namespace
