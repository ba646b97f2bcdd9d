' Payroll sheet row details: the HR profile details plus unit, basic salary, state, flags, pay
' month and record state.
Namespace Bayan.Entities.Extensions.Views.Payroll.Sheets
    Public Class BasicDetails
        Inherits HR.EmployeeProfile.BasicDetails

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Fills only the base profile fields from the employee; the sheet fields keep their
        ''' defaults.
        ''' </summary>
        Public Sub New(Employee As Entities.Employee)
            MyBase.New(Employee)
        End Sub

        Property UnitID As Integer
        Property UnitName As String
        Property UnitNameAlternate As String
        Property BasicSalary As Decimal
        Property EmployeeStateCode As String
        Property Blocked As Boolean
        Property SuspendSalary As Boolean
        Property OnVacation As Boolean
        Property PayMonth As String
        Property RecordState As Constants.RecordStates
    End Class
End Namespace
