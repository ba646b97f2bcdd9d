' Bayan PR helpers for the city ledger document sheet view of one employee, which the other Bayan PR files
' call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' Builds the city ledger sheet for one employee and document. It joins the stored city
        ''' ledger entry, which may be absent, with the employee's names and unit, the blocked flag
        ''' for the pay month, and the basic salary of that payroll month.
        ''' </summary>
        Public Function GetCityLedgerDocumentSheetViewByEmployeeNumber(ClusterCode As String, PropertyCode As String,
                                                              PayMonth As String, DocumentNumber As String, EmployeeNumber As String) As Sheets.CityLedger
            ' This can be Nothing, in which case the sheet shows a zero amount and empty notes.
            Dim Entity As Entities.MonthlyPayrollCityLedger = GetCityLedger(ClusterCode, PropertyCode, PayMonth, DocumentNumber, EmployeeNumber)
            ' The employee's fields are read directly below, so the employee must exist for the
            ' given cluster and property.
            Dim Employee = GetHR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            ' Unit names are empty when the employee has no UnitOccupation. SuspendSalary takes
            ' the class's SuspnededEmployee value as it stands. A null CityLedgerAmount shows as
            ' 0.
            Dim View As New Sheets.CityLedger With
                 {.ClusterCode = ClusterCode,
                 .PropertyCode = PropertyCode,
                 .PayMonth = PayMonth,
                 .DocumentNumber = DocumentNumber,
                  .EmployeeNumber = Employee.EmployeeNumber,
                 .EmployeeShortName = Employee.EmployeeShortName,
                 .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                 .EmployeeStandardName = Employee.EmployeeStandardName,
                 .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                 .EmployeeFullName = Employee.EmployeeFullName,
                 .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                 .UnitID = Employee.UnitID,
                    .UnitName = If(Employee.UnitOccupation Is Nothing, String.Empty, Employee.UnitOccupation.AdminUnit.UnitName),
                    .UnitNameAlternate = If(Employee.UnitOccupation Is Nothing, String.Empty, Employee.UnitOccupation.AdminUnit.UnitNameAlternate),
                 .OnVacation = Employee.OnVacation,
                 .Blocked = GetST.EmployeeIsBlocked(ClusterCode, PropertyCode, EmployeeNumber, PayMonth),
                 .SuspendSalary = SuspnededEmployee,
                 .CityLedgerAmount = If(Entity Is Nothing, 0D, Entity.CityLedgerAmount.GetValueOrDefault),
                 .Notes = If(Entity Is Nothing, String.Empty, Entity.Notes),
                 .EmployeeStateCode = Employee.EmployeeStateCode,
                 .BasicSalary = GetEmployeeBasicSalaryByPayrollMonth(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)}
            Return View
        End Function

    End Class

End Namespace
