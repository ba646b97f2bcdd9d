Namespace Bayan.Entities.Extensions.Views.Payroll.Calculation.Employee
Public Class VacationDetails
  Public Property ForMonth As String
  Public Property VacationTypeCode As String
  Public Property VacationTypeName As String
  Public Property VacationTypeNameAlternate As String
  ''' <summary>
  ''' Decimal, so a vacation entry can cover part of a day.
  ''' </summary>
  Public Property VacationDays As Decimal
  Public Property VacationAmount As Decimal
    Public Property VacationName As String
    Public Property StartDate As Date?
    Public Property EndDate As Date?
    Public Property PayMonth As String
    Public Property DueDays As Decimal?
End Class
End Namespace
