' Bayan PR helpers for the overtime rate hours and the conversion of accrued overtime, which the other Bayan
' PR files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculations
Imports Raldano.Bayan.Entities.Extensions.Xml.ADD
Imports Raldano.Bayan.Entities.Extensions.Xml.TRN
Imports Raldano.Bayan.Entities.Extensions.Xml.EVN
Imports Raldano.Bayan.Entities.Extensions.Xml.EXT
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.PR

    Partial Public Class PR

    ''' <summary>
    ''' The scheduled shift for the overtime date provides the hours-per-day divisor used in
    ''' CalculateOvertimesheet.
    ''' </summary>
    Private Function GetOvertimeRateHours(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, OvertimeDate As Date) As Decimal
        Dim ScheduledShift As TKShift = GetTK.GetEmployeeScheduledShift(ClusterCode, PropertyCode, EmployeeNumber, OvertimeDate)
        Return ScheduledShift.OTRateHours
    End Function

    ''' <summary>
    ''' The month's existing overtime vacations are always deleted first, so running this again
    ''' for the same month replaces the entry rather than adding a second one.
    ''' </summary>
    Private Sub ConvertAccruedOvertime(ClusterCode As String, PropertyCode As String, PayMonth As String,
                            EmployeeNumber As String, DifferenceOvertimedays As Decimal, Commit As Boolean)
        Dim HR = GetHR()
        Dim Employee As Employee = HR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        ' Only employees whose type has payment duration "M" get a new vacation entry. For all
        ' others the cleanup is the whole job.
        If Employee.EmployeeType.PaymentDurationCode <> "M" Then
            'Remove Accrued Overtime vacations
            DeleteOvertimeEmployeeVacations(Employee, GetPayrollMonth(ClusterCode, PropertyCode, PayMonth).EndDate, Commit)
            Return
        End If
        Dim ST = GetST()
        Dim Property1 = ST.GetProperty(ClusterCode, PropertyCode)
        Dim PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
        'Remove Accrued Overtime vacations
        DeleteOvertimeEmployeeVacations(Employee, PayrollMonth.EndDate, Commit)
        'CalculateAccrualOvertime
        InsertOvertimeEmployeeVacation(ClusterCode, PropertyCode, EmployeeNumber, Property1.AttendanceSetup.OvertimeVacationTypeCode, PayrollMonth.EndDate, PayMonth, DifferenceOvertimedays, Commit)
        End Sub

    End Class

End Namespace
