' Turns queried monthly payroll rows into flat view objects for payroll sheets, with one method
' per sheet kind: allowances, casual, middle management, city ledger, deductions, labor and
' overtime. Each method pulls its query into memory with AsEnumerable and asks the ST manager
' whether each employee is blocked. Most of them also look up the basic salary for the pay month,
' then copy employee, unit and amount fields into the view. Allowances and deductions are grouped
' so that each employee-month becomes one view holding a code-to-amount dictionary, while the
' other kinds map one input row to one view. ToList forces every lookup to run before the method
' returns.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Base.ExceptionHandling

Imports Raldano.Bayan.Entities


Imports Raldano.Bayan.Interfaces.PR

Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.HR

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

        ''' <summary>
        ''' Builds one Allowance view per employee and pay month from the allowance rows. Example:
        ''' rows HOU 500 and TRN 200 for employee 1001 in one month become a single view whose
        ''' AllowancesDictionary is {HOU: 500, TRN: 200}.
        ''' </summary>
        Private Function GetMonthlyPayrollAllowancesList(ByVal payrollAllowances As IQueryable(Of MonthlyPayrollAllowance)) As List(Of Extensions.Views.Payroll.Sheets.Allowance) Implements Interfaces.PR.IPR.GetMonthlyPayrollAllowancesList

            ' AsEnumerable is needed because EmployeeIsBlocked and
            ' GetEmployeeBasicSalaryByPayrollMonth are ordinary methods a store query cannot
            ' translate. They run once per allowance row, not once per employee. Blocked and
            ' BasicSalary are part of the group key but take the same arguments for every row of
            ' one employee-month, so they split a group only if repeated lookups disagree. The
            ' name fields serve only as keys and are not copied into the view. ToDictionary throws
            ' if one group holds two rows with the same AllowanceCode.
            Return (From Allowance In payrollAllowances.AsEnumerable
                    Let Blocked = GetST.EmployeeIsBlocked(Allowance.ClusterCode, Allowance.PropertyCode, Allowance.EmployeeNumber)
                    Select Allowance, Blocked, BasicSalary = GetEmployeeBasicSalaryByPayrollMonth(Allowance.ClusterCode, Allowance.PropertyCode, Allowance.PayMonth, Allowance.EmployeeNumber)
                    Group By ClusterCode = Allowance.ClusterCode,
                             PropertyCode = Allowance.PropertyCode,
                             PayMonth = Allowance.PayMonth,
                             EmployeeNumber = Allowance.EmployeeNumber,
                             EmployeeShortName = Allowance.MonthlyPayroll.Employee.EmployeeShortName,
                             EmployeeShortNameAlternate = Allowance.MonthlyPayroll.Employee.EmployeeShortNameAlternate,
                             EmployeeStandardName = Allowance.MonthlyPayroll.Employee.EmployeeStandardName,
                             EmployeeStandardNameAlternate = Allowance.MonthlyPayroll.Employee.EmployeeStandardNameAlternate,
                             EmployeeFullName = Allowance.MonthlyPayroll.Employee.EmployeeFullName,
                             EmployeeFullNameAlternate = Allowance.MonthlyPayroll.Employee.EmployeeFullNameAlternate,
                             EmployeeStateCode = Allowance.MonthlyPayroll.Employee.EmployeeStateCode,
                             UnitID = Allowance.MonthlyPayroll.Employee.UnitID,
                             UnitName = Allowance.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitName,
                             UnitNameAlternate = Allowance.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitNameAlternate,
                             BasicSalary,
                             OnVacation = Allowance.MonthlyPayroll.Employee.OnVacation,
                             SuspnededEmployee,
                             Blocked Into Group
                    Select New Extensions.Views.Payroll.Sheets.Allowance With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = EmployeeNumber, .BasicSalary = BasicSalary, .UnitID = UnitID, .UnitName = UnitName, .UnitNameAlternate = UnitNameAlternate, .EmployeeStateCode = EmployeeStateCode, .Blocked = Blocked, .OnVacation = OnVacation, .SuspendSalary = SuspnededEmployee, .AllowancesDictionary = Group.ToDictionary(Function(X) X.Allowance.AllowanceCode, Function(y) y.Allowance.AllowanceAmount)}).ToList
        End Function

#Region "Casual"
        ''' <summary>
        ''' Maps each casual sheet row to one Casual view, with no grouping, carrying days worked,
        ''' off days and service charge figures.
        ''' </summary>
        Private Function GetMonthlyPayrollCasualSheetsList(ByVal payrollCasualSheets As IQueryable(Of MonthlyPayrollCasualSheet)) As List(Of Extensions.Views.Payroll.Sheets.Casual) Implements Interfaces.PR.IPR.GetMonthlyPayrollCasualSheetsList
            ' BasicSalary is filled with the daily rate rather than a salary lookup, so casual
            ' views show DailyRate in both fields and no basic salary call is made here. Blocked
            ' is still looked up per row, which is why the query is moved into memory first.
            Return (From C In payrollCasualSheets.AsEnumerable
                    Let Blocked = GetST.EmployeeIsBlocked(C.ClusterCode, C.PropertyCode, C.EmployeeNumber)
                    Select New Extensions.Views.Payroll.Sheets.Casual With {.ClusterCode = C.ClusterCode, .PropertyCode = C.PropertyCode, .EmployeeNumber = C.EmployeeNumber, .EmployeeShortName = C.MonthlyPayroll.Employee.EmployeeShortName, .EmployeeShortNameAlternate = C.MonthlyPayroll.Employee.EmployeeShortNameAlternate, .EmployeeStandardName = C.MonthlyPayroll.Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = C.MonthlyPayroll.Employee.EmployeeStandardNameAlternate, .EmployeeFullName = C.MonthlyPayroll.Employee.EmployeeFullName, .EmployeeFullNameAlternate = C.MonthlyPayroll.Employee.EmployeeFullNameAlternate, .BasicSalary = C.DailyRate, .UnitID = C.MonthlyPayroll.Employee.UnitID, .UnitName = C.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitName, .UnitNameAlternate = C.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitNameAlternate, .EmployeeStateCode = C.MonthlyPayroll.Employee.EmployeeStateCode, .Blocked = Blocked, .OnVacation = C.MonthlyPayroll.Employee.OnVacation, .SuspendSalary = SuspnededEmployee, .PayMonth = C.PayMonth, .DailyRate = C.DailyRate, .RegularDays = C.RegularDays, .OffDays = C.OffDays, .ServiceChargeAmount = C.SCAmount, .ServiceChargeDailyRate = C.SCDailyRate}).ToList
        End Function
#End Region

#Region "Middle Management"
        ''' <summary>
        ''' Produces one MiddleManagement view per employee, taking pay month and net total from the
        ''' employee's MonthlyPayroll navigation.
        ''' </summary>
        Private Function GetMonthlyPayrollMiddleManagementList(ByVal middleManagement As IQueryable(Of Employee)) As List(Of Extensions.Views.Payroll.Sheets.MiddleManagement) Implements Interfaces.PR.IPR.GetMonthlyPayrollMiddleManagementList
            ' Names, unit and the basic salary lookup arguments are reached through
            ' E.MonthlyPayroll.Employee rather than E itself, so each employee must have its
            ' MonthlyPayroll linked back to an employee. The salary is looked up for
            ' MonthlyPayroll.PayMonth. MonthlyNetSalary copies NetTotal as stored, with no
            ' recalculation. Unlike the allowance and deduction views, SuspendSalary is not set
            ' here.
            Return (From E In middleManagement.AsEnumerable
                    Let Blocked = GetST.EmployeeIsBlocked(E.ClusterCode, E.PropertyCode, E.EmployeeNumber)
                    Select New Extensions.Views.Payroll.Sheets.MiddleManagement With
                               {
                                   .ClusterCode = E.ClusterCode,
                                   .PropertyCode = E.PropertyCode,
                                   .PayMonth = E.MonthlyPayroll.PayMonth,
                                   .EmployeeNumber = E.EmployeeNumber,
                                    .EmployeeShortName = E.MonthlyPayroll.Employee.EmployeeShortName,
                                        .EmployeeShortNameAlternate = E.MonthlyPayroll.Employee.EmployeeShortNameAlternate,
                                        .EmployeeStandardName = E.MonthlyPayroll.Employee.EmployeeStandardName,
                                        .EmployeeStandardNameAlternate = E.MonthlyPayroll.Employee.EmployeeStandardNameAlternate,
                                        .EmployeeFullName = E.MonthlyPayroll.Employee.EmployeeFullName,
                                        .EmployeeFullNameAlternate = E.MonthlyPayroll.Employee.EmployeeFullNameAlternate,
                                        .EmployeeStateCode = E.MonthlyPayroll.Employee.EmployeeStateCode,
                                                    .UnitID = E.MonthlyPayroll.Employee.UnitID,
                                                    .UnitName = E.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitName,
                                                    .UnitNameAlternate = E.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitNameAlternate,
                                                    .BasicSalary = GetEmployeeBasicSalaryByPayrollMonth(E.MonthlyPayroll.Employee.ClusterCode, E.MonthlyPayroll.Employee.PropertyCode, E.MonthlyPayroll.PayMonth, E.MonthlyPayroll.Employee.EmployeeNumber),
                                                    .OnVacation = E.MonthlyPayroll.Employee.OnVacation,
                                                    .Blocked = Blocked,
                                                    .MonthlyNetSalary = E.MonthlyPayroll.NetTotal
                               }).ToList
        End Function
#End Region

#Region "City Ledger"
        ''' <summary>
        ''' Maps each city ledger entry to one CityLedger view, keeping DocumentNumber, amount and
        ''' notes, so an employee with several entries in a month appears several times.
        ''' </summary>
        Private Function GetMonthlyPayrollCityLedgerList(ByVal cityLedgers As IQueryable(Of MonthlyPayrollCityLedger)) As List(Of Extensions.Views.Payroll.Sheets.CityLedger) Implements Interfaces.PR.IPR.GetMonthlyPayrollCityLedgerList
            ' UnitID here is read from UnitOccupation.UnitID, while the other sheets read
            ' Employee.UnitID, so in this view both the id and the unit names come from the
            ' UnitOccupation navigation. Basic salary is looked up per entry with that entry's own
            ' pay month.
            Return (From CityLedger In cityLedgers.AsEnumerable
                    Let Blocked = GetST.EmployeeIsBlocked(CityLedger.ClusterCode, CityLedger.PropertyCode, CityLedger.EmployeeNumber)
                    Select New Extensions.Views.Payroll.Sheets.CityLedger With {.ClusterCode = CityLedger.ClusterCode, .PropertyCode = CityLedger.PropertyCode, .PayMonth = CityLedger.PayMonth, .DocumentNumber = CityLedger.DocumentNumber, .EmployeeNumber = CityLedger.EmployeeNumber, .EmployeeShortName = CityLedger.MonthlyPayroll.Employee.EmployeeShortName, .EmployeeShortNameAlternate = CityLedger.MonthlyPayroll.Employee.EmployeeShortNameAlternate, .EmployeeStandardName = CityLedger.MonthlyPayroll.Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = CityLedger.MonthlyPayroll.Employee.EmployeeStandardNameAlternate, .EmployeeFullName = CityLedger.MonthlyPayroll.Employee.EmployeeFullName, .EmployeeFullNameAlternate = CityLedger.MonthlyPayroll.Employee.EmployeeFullNameAlternate, .UnitID = CityLedger.MonthlyPayroll.Employee.UnitOccupation.UnitID, .UnitName = CityLedger.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitName, .UnitNameAlternate = CityLedger.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitNameAlternate, .BasicSalary = GetEmployeeBasicSalaryByPayrollMonth(CityLedger.ClusterCode, CityLedger.PropertyCode, CityLedger.PayMonth, CityLedger.EmployeeNumber), .OnVacation = CityLedger.MonthlyPayroll.Employee.OnVacation, .Blocked = Blocked, .CityLedgerAmount = CityLedger.CityLedgerAmount, .Notes = CityLedger.Notes, .EmployeeStateCode = CityLedger.MonthlyPayroll.Employee.EmployeeStateCode}).ToList
        End Function
#End Region

#Region "Deduction"
        ''' <summary>
        ''' Builds one Deduction view per employee and pay month, following the same steps as the
        ''' allowance method but storing the salary lookup as CurrentBasicSalary and the amounts in
        ''' DeductionsDictionary keyed by DeductionCode.
        ''' </summary>
        Private Function GetMonthlyPayrollDeductionsList(ByVal payrollDeductions As IQueryable(Of MonthlyPayrollDeduction)) As List(Of Extensions.Views.Payroll.Sheets.Deduction) Implements Interfaces.PR.IPR.GetMonthlyPayrollDeductionsList

            ' Blocked and the salary lookup run per deduction row before grouping. Both take the
            ' same arguments within a group, so an employee with three deduction rows in a month
            ' triggers three lookups of each but still yields one view. As with allowances, two
            ' rows with the same DeductionCode for one employee-month make ToDictionary throw an
            ' ArgumentException.
            Return (From Deduction In payrollDeductions.AsEnumerable
                    Let Blocked = GetST.EmployeeIsBlocked(Deduction.ClusterCode, Deduction.PropertyCode, Deduction.EmployeeNumber)
                    Select Deduction, Blocked, CurrentBasicSalary = GetEmployeeBasicSalaryByPayrollMonth(Deduction.ClusterCode, Deduction.PropertyCode, Deduction.PayMonth, Deduction.EmployeeNumber)
                    Group By ClusterCode = Deduction.ClusterCode,
                             PropertyCode = Deduction.PropertyCode,
                             PayMonth = Deduction.PayMonth,
                             EmployeeNumber = Deduction.EmployeeNumber,
                             EmployeeShortName = Deduction.MonthlyPayroll.Employee.EmployeeShortName,
                             EmployeeShortNameAlternate = Deduction.MonthlyPayroll.Employee.EmployeeShortNameAlternate,
                             EmployeeStandardName = Deduction.MonthlyPayroll.Employee.EmployeeStandardName,
                             EmployeeStandardNameAlternate = Deduction.MonthlyPayroll.Employee.EmployeeStandardNameAlternate,
                             EmployeeFullName = Deduction.MonthlyPayroll.Employee.EmployeeFullName,
                             EmployeeFullNameAlternate = Deduction.MonthlyPayroll.Employee.EmployeeFullNameAlternate,
                             EmployeeStateCode = Deduction.MonthlyPayroll.Employee.EmployeeStateCode,
                             UnitID = Deduction.MonthlyPayroll.Employee.UnitID,
                             UnitName = Deduction.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitName,
                             UnitNameAlternate = Deduction.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitNameAlternate,
                             CurrentBasicSalary,
                             OnVacation = Deduction.MonthlyPayroll.Employee.OnVacation,
                             SuspnededEmployee,
                             Blocked Into Group
                    Select New Extensions.Views.Payroll.Sheets.Deduction With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = EmployeeNumber, .CurrentBasicSalary = CurrentBasicSalary, .UnitID = UnitID, .UnitName = UnitName, .UnitNameAlternate = UnitNameAlternate, .EmployeeStateCode = EmployeeStateCode, .OnVacation = OnVacation, .SuspendSalary = SuspnededEmployee, .Blocked = Blocked, .DeductionsDictionary = Group.ToDictionary(Function(X) X.Deduction.DeductionCode, Function(y) y.Deduction.DeductionAmount)}).ToList
        End Function
#End Region

#Region "Labor"
        ''' <summary>
        ''' Maps each labor sheet row to one Labor view carrying hourly rate, regular, off and extra
        ''' hours, the extra-hour rate and extra pay.
        ''' </summary>
        Private Function GetMonthlyPayrollLaborSheetsList(ByVal payrollLaborSheets As IQueryable(Of MonthlyPayrollLaborSheet)) As List(Of Extensions.Views.Payroll.Sheets.Labor) Implements Interfaces.PR.IPR.GetMonthlyPayrollLaborSheetsList
            ' BasicSalary is filled with HourlyRate, the way the casual sheet puts DailyRate
            ' there, so a Labor view's BasicSalary holds the pay rate, not a monthly salary.
            ' XHRate is exposed as ExtraHourRate. ExtraPay is copied as stored, not recomputed
            ' from hours and rate.
            Return (From L In payrollLaborSheets.AsEnumerable
                    Let Blocked = GetST.EmployeeIsBlocked(L.ClusterCode, L.PropertyCode, L.EmployeeNumber)
                    Select New Extensions.Views.Payroll.Sheets.Labor With {.ClusterCode = L.ClusterCode, .PropertyCode = L.PropertyCode, .EmployeeNumber = L.EmployeeNumber, .EmployeeShortName = L.MonthlyPayroll.Employee.EmployeeShortName, .EmployeeShortNameAlternate = L.MonthlyPayroll.Employee.EmployeeShortNameAlternate, .EmployeeStandardName = L.MonthlyPayroll.Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = L.MonthlyPayroll.Employee.EmployeeStandardNameAlternate, .EmployeeFullName = L.MonthlyPayroll.Employee.EmployeeFullName, .EmployeeFullNameAlternate = L.MonthlyPayroll.Employee.EmployeeFullNameAlternate, .BasicSalary = L.HourlyRate, .UnitID = L.MonthlyPayroll.Employee.UnitID, .UnitName = L.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitName, .UnitNameAlternate = L.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitNameAlternate, .EmployeeStateCode = L.MonthlyPayroll.Employee.EmployeeStateCode, .Blocked = Blocked, .OnVacation = L.MonthlyPayroll.Employee.OnVacation, .SuspendSalary = SuspnededEmployee, .PayMonth = L.PayMonth, .HourlyRate = L.HourlyRate, .RegularHours = L.RegularHours, .OffHours = L.OffHours, .ExtraHourRate = L.XHRate, .ExtraHours = L.ExtraHours, .ExtraPay = L.ExtraPay}).ToList
        End Function
#End Region

#Region "Overtime"
        ''' <summary>
        ''' Maps each overtime record to one Overtime view with its date, mode, time span, hours and
        ''' stored extra-hour figures.
        ''' </summary>
        Private Function GetMonthlyPayrollOvertimesList(ByVal overtimes As IQueryable(Of Overtime)) As List(Of Extensions.Views.Payroll.Sheets.Overtime) Implements Interfaces.PR.IPR.GetMonthlyPayrollOvertimesList
            ' GetOvertimeRateHours is called once per record with that record's OTDate, so two
            ' records for one employee on different dates can get different OvertimeRate values.
            ' PayMonth is read through O.MonthlyPayroll, so each overtime record must be linked to
            ' its payroll row. The view carries no employee name or unit fields.
            Return (From O In overtimes.AsEnumerable
                    Let Blocked = GetST.EmployeeIsBlocked(O.ClusterCode, O.PropertyCode, O.EmployeeNumber)
                    Let OTRateHours = GetOvertimeRateHours(O.ClusterCode, O.PropertyCode, O.EmployeeNumber, O.OTDate)
                    Select New Extensions.Views.Payroll.Sheets.Overtime With {.ClusterCode = O.ClusterCode, .PropertyCode = O.PropertyCode, .EmployeeNumber = O.EmployeeNumber, .PayMonth = O.MonthlyPayroll.PayMonth, .OTDate = O.OTDate, .OTMode = O.OTMode, .FromTime = O.FromTime, .ToTime = O.ToTime, .OTHours = O.OTHours, .XHoursRate = O.XHoursRate, .XHoursAmount = O.XHoursAmount, .OvertimeRate = OTRateHours}).ToList
        End Function
#End Region

    End Class
End Namespace
