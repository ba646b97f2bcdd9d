' Holds a pay month's date bounds and window per cluster and property, with day counts for the
' calendar, payroll and vacation.
Namespace Daltedex.Entities.Extensions.Views.Payroll.Calculation.Month
Public Class PeriodDetails
  Public Property ClusterCode As String
  Public Property PropertyCode As String
  Public Property PayMonth As String
  Public Property FirstDate As Date
  Public Property LastDate As Date
  Public Property StartDate As Date
  Public Property EndDate As Date
  Public Property MonthCalendarDays As Integer
  ''' <summary>
  ''' Decimal, unlike the Integer calendar and vacation counts, so payroll days may be fractional.
  ''' </summary>
  Public Property MonthPayrollDays As Decimal
  Public Property MonthVacationDays As Integer
End Class
End Namespace
