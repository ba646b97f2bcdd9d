' Holds a pay month's total meals amount and the count of employees eligible for meals, per
' cluster and property.
Namespace Daltedex.Entities.Extensions.Views.Payroll.Calculation.Month
Public Class MealDetails
  Public Property ClusterCode As String
  Public Property PropertyCode As String
  Public Property PayMonth As String
  Public Property MealsAmount As Decimal
  Public Property EmployeesEligibleForMealsCount As Integer
End Class
End Namespace
