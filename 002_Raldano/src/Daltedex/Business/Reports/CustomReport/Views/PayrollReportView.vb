' Defines two flat row types built on EmployeeBaseView for payroll reporting. PayrollReportView
' carries a single amount per detail record, together with employee names, a unit hierarchy of up
' to three levels and currency display data. PayrollHelperView pairs a detail record's amount with
' the employee's salary totals and day counts. Neither class has any logic except cloning.
Imports Raldano.Daltedex.Business.Reports.ReportViews

Namespace Daltedex.Business.Reports.CustomReport.Views
''' <summary>
''' A denormalized class that includes all payroll related data.
''' </summary>
Public Class PayrollReportView
    Inherits EmployeeBaseView

    Implements ICloneable

    Public Property EmployeeName As String
    Public Property EmployeeFullName As String
    Public Property EmployeeFullNameAlternate As String
    Public Property EmployeeShortName As String
    Public Property EmployeeShortNameAlternate As String
    Public Property UnitID As Integer
    Public Property UnitCode As String
    Public Property UnitName As String
    Public Property UnitNameAlternate As String
    ''' <summary>
    ''' Nullable, so a row with no order value can hold Nothing instead of 0. The LevelN RecordOrder
    ''' properties follow the same pattern.
    ''' </summary>
    Public Property RecordOrder As Integer?
    Public Property ParentUnitID As Integer?
    Public Property GradeCode As String
    Public Property OccupationCode As String
    Public Property OccupationName As String
    ''' <summary>
    ''' Each of the three levels is stored as four separate properties (code, name, alternate name,
    ''' order) rather than as a nested object.
    ''' </summary>
    Public Property Level1UnitCode As String
    Public Property Level1UnitName As String
    Public Property Level1UnitNameAlternate As String
    Public Property Level1RecordOrder As Integer?
    Public Property Level2UnitCode As String
    Public Property Level2UnitName As String
    Public Property Level2UnitNameAlternate As String
    Public Property Level2RecordOrder As Integer?
    Public Property Level3UnitCode As String
    Public Property Level3UnitName As String
    Public Property Level3UnitNameAlternate As String
    Public Property Level3RecordOrder As Integer?
    Public Property CurrencyCode As String
    Public Property EmployeeTypeCode As String
    Public Property PayMonth As String
    Public Property RecordTypeCode As Integer
    Public Property RecordTypeName As String
    Public Property DetailCode As String
    Public Property DetailName As String
    Public Property DetailNameAlternate As String
    ''' <summary>
    ''' Decimal keeps monetary amounts exact; the currency properties below describe how to display
    ''' the amount.
    ''' </summary>
    Public Property Amount As Decimal
    Public Property CurrencyDecimals As String
    Public Property CurrencyName As String
    Public Property CurrencyNameAlternate As String
    Public Property CurrencyFormat As String

    ''' <summary>
    ''' The typed result comes from converting the Object that ObjectClone returns. This works
    ''' because MemberwiseClone always yields the same runtime type.
    ''' </summary>
    Public Function Clone() As PayrollReportView
        Return ObjectClone()
    End Function

    ''' <summary>
    ''' MemberwiseClone makes a shallow field-by-field copy, including inherited fields. Properties
    ''' declared here are strings or value types, so a clone can be changed without affecting the
    ''' source row.
    ''' </summary>
    Public Function ObjectClone() As Object Implements ICloneable.Clone
        Return Me.MemberwiseClone
    End Function

End Class

''' <summary>
''' A class to denormalize the payroll data to make it ready to generate the payroll output
''' </summary>
Public Class PayrollHelperView
    Inherits EmployeeBaseView
    Public Property UnitID As Integer
    Public Property CurrencyCode As String
    Public Property RecordTypeCode As Integer
    Public Property RecordTypeName As String
    Public Property DetailCode As String
    Public Property DetailName As String
    Public Property DetailNameAlternate As String
    Public Property Amount As Decimal
    Public Property PayMonth As String
    ''' <summary>
    ''' Salary totals are stored beside each detail record's Amount.
    ''' </summary>
    Public Property NetSalary As Decimal
    Public Property BasicSalary As Decimal
    Public Property ActualBasicSalary As Decimal
    Public Property SSSalary As Decimal
    Public Property TotalAllowances As Decimal
    Public Property TotalInKindAllowances As Decimal
    Public Property GrossSalary As Decimal
    Public Property DueSalary As Decimal
    Public Property TotalDeductions As Decimal
    ''' <summary>
    ''' WorkingDays is Decimal and can hold partial days, while MonthPayrollDays is a whole Integer.
    ''' </summary>
    Public Property WorkingDays As Decimal
    Public Property MonthPayrollDays As Integer
    Public Property InKind As Boolean
    Public Property CurrencyDecimals As String
    Public Property CurrencyName As String
    Public Property CurrencyNameAlternate As String
    Public Property CurrencyFormat As String
End Class
End Namespace
