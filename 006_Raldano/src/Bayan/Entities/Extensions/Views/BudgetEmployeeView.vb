Namespace Bayan.Entities.Extensions.Views
''' <summary>
''' Used for hiding sensetive data, it`s an employee profile wrapper with basic salary
''' </summary>
Public Class BudgetEmployeeView
    Public Property EmployeeNumber As String
    Public Property EmployeeShortName As String
    Public Property EmployeeStandardName As String
    Public Property EmployeeFullName As String
    Public Property EmployeeShortNameAlternate As String
    Public Property EmployeeStandardNameAlternate As String
    Public Property EmployeeFullNameAlternate As String
    ''' <summary>
    ''' The only pay field in this view. Decimal keeps money amounts exact, with no binary rounding
    ''' of fractions.
    ''' </summary>
    Public Property BasicSalary As Decimal
End Class
End Namespace
