' The vacation row the payslip report reads (PayslipReport.vb, PayslipReport.Queries.vb), as in the sibling line's PayslipReport.vb.
Namespace Bayan.Business.Reports
''' <summary>
''' Holds vacation figures for one employee, identified by cluster code, property code and employee
''' number, for a pay month held as text.
''' </summary>
Public Class EmployeeVacationView
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property PayMonth As String
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property VacationTypeNameAlternate As String
    Public Property VacationDays As Decimal
    Public Property Amount As Decimal
    ''' <summary>
    ''' All four pay-month dates are nullable, so readers must handle a missing date.
    ''' </summary>
    Public Property PayMonthFirstDate As Date?
    Public Property PayMonthLastDate As Date?
    Public Property PayMonthEndDate As Date?
    Public Property PayMonthStartDate As Date?
    Public Property BasicSalary As Decimal
    ''' <summary>
    ''' Decimal, so partial payroll days are allowed.
    ''' </summary>
    Public Property MonthPayrollDays As Decimal
    Public Property AdjustmentFlag As String
    Public Property StartDate As Date
    Public Property Terminated As Boolean
    ''' <summary>
    ''' The employee vacation and the payroll row of this view (PayslipReport.DataSourcesAndOptions.vb).
    ''' </summary>
    Public Property Vacation As Raldano.Bayan.Entities.EmployeeVacation
    Public Property Payslip As Raldano.Bayan.Entities.MonthlyPayroll

End Class
End Namespace
