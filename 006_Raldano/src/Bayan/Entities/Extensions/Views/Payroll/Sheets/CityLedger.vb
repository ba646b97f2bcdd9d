Namespace Bayan.Entities.Extensions.Views.Payroll.Sheets
    Public Class CityLedger
        Inherits BasicDetails
        Property DocumentNumber As String
        Property CityLedgerAmount As Decimal
        Property Notes As String
        ''' <summary>
        ''' Nullable, so callers must check HasValue before using it.
        ''' </summary>
        Property RecordID As Integer?

        ''' <summary>
        ''' The sheet row of a stored city ledger line: its employee's names, state and vacation flag,
        ''' and the unit, basic salary and suspension of the line's monthly payroll. Blocked and
        ''' RecordState are left for the caller.
        ''' </summary>
        Public Shared Function Create(MonthlyPayrollCityLedger As Entities.MonthlyPayrollCityLedger) As CityLedger
            Dim MonthlyPayroll As Entities.MonthlyPayroll = MonthlyPayrollCityLedger.MonthlyPayroll
            Dim Row As New CityLedger(MonthlyPayroll.Employee) With {
                .PayMonth = MonthlyPayrollCityLedger.PayMonth,
                .DocumentNumber = MonthlyPayrollCityLedger.DocumentNumber,
                .CityLedgerAmount = MonthlyPayrollCityLedger.CityLedgerAmount.GetValueOrDefault,
                .Notes = MonthlyPayrollCityLedger.Notes,
                .BasicSalary = MonthlyPayroll.BasicSalary.GetValueOrDefault,
                .SuspendSalary = MonthlyPayroll.SuspendSalary.GetValueOrDefault,
                .EmployeeStateCode = MonthlyPayroll.Employee.EmployeeStateCode,
                .OnVacation = MonthlyPayroll.Employee.OnVacation}
            If MonthlyPayroll.UnitID.HasValue Then Row.UnitID = MonthlyPayroll.UnitID.Value
            If MonthlyPayroll.AdminUnit IsNot Nothing Then
                Row.UnitName = MonthlyPayroll.AdminUnit.UnitName
                Row.UnitNameAlternate = MonthlyPayroll.AdminUnit.UnitNameAlternate
            End If
            Return Row
        End Function

        Public Sub New()
        End Sub

        Private Sub New(Employee As Entities.Employee)
            MyBase.New(Employee)
        End Sub
    End Class
End Namespace
