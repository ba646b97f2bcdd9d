' Day counts and their costs behind one employee's salary calculation: total, paid, paid and
' unpaid vacation, due vacation, due and working days. Most counts sit next to a matching cost or
' salary amount.
Namespace Bayan.Entities.Extensions.Views.Payroll.Calculation.Employee
Public Class SalaryDetails
  ''' <summary>
  ''' TotalDays and PaidDays carry no cost of their own.
  ''' </summary>
  Public Property TotalDays As Decimal
  Public Property PaidDays As Decimal
  Public Property PaidVacationDays As Decimal
  Public Property PaidVacationDaysCost As Decimal
  Public Property UnpaidVacationDays As Decimal
  Public Property UnpaidVacationDaysCost As Decimal
  Public Property DueVacationDays As Decimal
  Public Property DueVacationDaysCost As Decimal
  Public Property DueDays As Decimal
  Public Property DueSalary As Decimal
  Public Property WorkingDays As Decimal
  Public Property WorkingDaysCost As Decimal
End Class
End Namespace
