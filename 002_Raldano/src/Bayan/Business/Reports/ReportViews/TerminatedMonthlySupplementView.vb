' Holds one row of a terminated monthly supplement report; unlike the other rows it derives from
' EmployeeBaseView and carries its own name parts, SS identifiers, percents, salary, status,
' reasons and nationality.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Business.HR.ListViews

Namespace Bayan.Business.Reports.ReportViews


    Public Class TerminatedMonthlySupplementView
        Inherits EmployeeBaseView

        ''' <summary>
        ''' The name is split into four separate parts, which callers must join themselves.
        ''' </summary>
        Public Property EmployeeName1 As String
        Public Property EmployeeName2 As String
        Public Property EmployeeName3 As String
        Public Property EmployeeName4 As String
        Public Property SSEmployerNumber As String
        Public Property SSNumber As String
        Public Property CurrencyCode As String
        Public Property CurrencyFormat As String
        Public Property RecordStatus As String
        Public Property SSSalary As Decimal
        ''' <summary>
        ''' Nullable, so an employee with no SS enrollment date holds Nothing.
        ''' </summary>
        Public Property SSEnrollmentDate As Date?
        ''' <summary>
        ''' Month and year are kept as text, so any date arithmetic must parse them first.
        ''' </summary>
        Public Property MonthName As String
        Public Property Year As String
        Public Property SSEmployeeSharePercent As Decimal
        Public Property SSEmployerSharePercent As Decimal
        Public Property SSPropertyName As String
        Public Property SSLiaisonName As String
        Public Property SuspendReason As String
        Public Property TerminationReasonCode As String
        Public Property NationalityCode As String
        ''' <summary>
        ''' A separate flag from NationalityCode; nothing here keeps the two consistent.
        ''' </summary>
        Public Property Foreigner As Boolean
    End Class


End Namespace
