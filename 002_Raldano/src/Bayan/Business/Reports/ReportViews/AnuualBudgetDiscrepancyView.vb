' Carries the values for a row of the annual budget discrepancy report as plain properties, adding
' occupation, employee, salary, pay range and formatting fields to the inherited
' administrative-unit view.
Namespace Bayan.Business.Reports.ReportViews
Public Class AnuualBudgetDiscrepancyView
    Inherits AdminUnitThreeLevelView

    Property PayMonth As String
    Property OccupationCode As String
    Property OccupationName As String
    Property NumberOfEmp As Integer
    Property EmployeeNumber As String
    Property EmployeeName As String
    Property EmpCount As Integer
    ''' <summary>
    ''' Both dates are nullable, so a row can have no start date or no last increase date.
    ''' </summary>
    Property StartDate As Date?
    Property LastIncreaseDate As Date?
    Property CurrentBasicSalary As Decimal
    Property MinPay As Decimal
    Property MaxPay As Decimal
    ''' <summary>
    ''' PayDiff and LastIncreaseAmount are nullable, unlike the salary and pay range fields, so they
    ''' can be left empty.
    ''' </summary>
    Property PayDiff As Decimal?
    Property LastIncreaseAmount As Decimal?
    Property EmployeeStateCode As String

    ''' <summary>
    ''' This is a plain flag, and nothing in this class hides the salary values when it is False.
    ''' </summary>
    Property CanViewSalaries As Boolean

    Property MaxCount As Decimal

    ''' <summary>
    ''' The format strings are only carried on the row; this class applies no formatting itself.
    ''' </summary>
    Property MasterCurrencyFormat As String
    Property NegativeCurrencyFormat As String
End Class
End Namespace
