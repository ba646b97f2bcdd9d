' Holds one vacation entry for display: the type code and names, the days and amount, and its
' dates and months as text.
Namespace Daltedex.Entities.Extensions.Views.Payroll.Calculation.Employee
Public Class VacationDetails
  Public Property ForMonth As String
  Public Property VacationTypeCode As String
  Public Property VacationTypeName As String
  Public Property VacationTypeNameAlternate As String
  Public Property VacationDays As Decimal
  Public Property VacationAmount As Decimal
  ' Filled by 003_Raldano/src/Daltedex/Business/PR/PR.MonthlyPayrollDetailsViews.vb: the dates formatted dd/MM/yyyy.
  Public Property VacationName As String
  Public Property StartDate As String
  Public Property EndDate As String
  Public Property PayMonth As String
  ''' <summary>
  ''' Integer, unlike the Decimal VacationDays, so it holds whole days only.
  ''' </summary>
  Public Property DueDays As Integer
End Class
End Namespace
