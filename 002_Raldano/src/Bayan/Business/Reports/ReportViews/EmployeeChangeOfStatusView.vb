' Carries one employee movement for a report: paired previous and new values for unit, type,
' grade, occupation, salary and allowance, plus the date, reason and reference.
Namespace Bayan.Business.Reports.ReportViews
Public Class EmployeeChangeOfStatusView
    Inherits EmployeeView

    ''' <summary>
    ''' Declared without an access modifier, which in Visual Basic still makes this property Public.
    ''' </summary>
    Property TypeName As String
    Public Property MovementDate As Date?
    Public Property PreviousUnit As String
    Public Property NewUnit As String
    Public Property NewUnitCode As String
    Public Property NewUnitID As Integer
    Public Property PreviousType As String
    Public Property NewType As String
    Public Property PreviousGrade As String
    Public Property NewGrade As String
    Public Property PreviousOccupation As String
    Public Property NewOccupation As String
    ''' <summary>
    ''' Salary and allowance amounts are nullable, so an absent figure stays Nothing instead of
    ''' reading as zero.
    ''' </summary>
    Public Property PreviousSalary As Decimal?
    Public Property IncreaseAmount As Decimal?
    Public Property NewSalary As Decimal?
    Public Property AllowanceTypeName As String
    Public Property PreviousAllowanceAmount As Decimal?
    Public Property NewAllowanceAmount As Decimal?
    Public Property MovementReasonName As String
    Public Property ReferanceNumber As String
    Public Property CurrencyName As String
    Public Property CurrencyFormat As String
    Public Property CanViewSalary As Boolean

End Class
End Namespace
