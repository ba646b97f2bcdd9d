' Builds and maintains per-employee payroll sheets for one pay month: casual sheets for employees
' whose type has payment duration code "D", and city ledger document sheets. Reads go through
' GetST and GetHR, and each view method projects entities and employee records into Sheets view
' objects in memory, so per-row calls such as GetST.EmployeeIsBlocked can run. When an employee
' has no stored casual sheet, a view is built from the employee record alone, with the sheet
' figures left at their defaults. Deletion looks the sheet up, runs the payroll-month transaction
' validation, and only then hands the entity to the persistence class with the caller's Commit
' flag.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements Raldano.Daltedex.Interfaces.PR.IPR

#Region "Casual Sheets"

        ''' <summary>
        ''' Public entry that resolves the sheet from its key fields before deleting it. A missing
        ''' sheet raises EntityNotExistException instead of passing silently, so callers can tell a
        ''' stale key from a completed delete.
        ''' </summary>
        Public Sub DeleteMonthlyPayrollCasualSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, Commit As Boolean) Implements Raldano.Daltedex.Interfaces.PR.IPR.DeleteMonthlyPayrollCasualSheet
            Dim Sheet = GetST.GetMonthlyPayrollCasualSheetByEmployeeNumber(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            If Sheet IsNot Nothing Then
                DeleteMonthlyPayrollCasualSheet(Sheet, Commit)
            Else
                ' Raised when no sheet exists for that employee in the given cluster, property and
                ' month.
                Throw New EntityNotExistException
            End If
        End Sub

        ''' <summary>
        ''' Narrows the shared sheet employee lookup to types paid by the "D" payment duration and
        ''' passes the collected type codes as a list. Unlike GetEmployeesForCasualSheet, it takes
        ''' UserID as a string and returns an IQueryable, so further filtering can still be composed
        ''' before the query runs.
        ''' </summary>
        Private Function GetEmployeesForCasualSheets(ClusterCode As String, PropertyCode As String, UserID As String,
                                                  CurrencyCode As String, EmployeeStateCode As String
                                                  ) As IQueryable(Of Raldano.Daltedex.Entities.Employee)
            ' ToList runs the type lookup once, so the codes are passed on as a fixed list.
            Dim EmployeeTypes = (From Type In GetST.GetEmployeeTypes(ClusterCode, PropertyCode) Where Type.PaymentDurationCode = "D" Select Type.EmployeeTypeCode).ToList
            Return GetEmployeesForSheets(ClusterCode, PropertyCode, UserID, CurrencyCode, EmployeeTypes, EmployeeStateCode)
        End Function

        ''' <summary>
        ''' Runs the payroll-month transaction check for the sheet's own cluster, property, month
        ''' and employee. Any exception it raises stops the delete that called it.
        ''' </summary>
        Private Sub ValidateDeleteMonthlyPayrollCasualSheet(MonthlyPayrollCasualSheet As Entities.MonthlyPayrollCasualSheet) Implements Raldano.Daltedex.Interfaces.PR.IPR.ValidateDeleteMonthlyPayrollCasualSheet
            ' Validate Transaction Exist On PayrollMonth
            GetST.ValidatePayrollMonthTransaction(MonthlyPayrollCasualSheet.ClusterCode, MonthlyPayrollCasualSheet.PropertyCode, MonthlyPayrollCasualSheet.PayMonth, MonthlyPayrollCasualSheet.EmployeeNumber)
        End Sub

        ''' <summary>
        ''' Validation comes first, so Prst.Delete is reached only when the check returns without
        ''' throwing. Commit is passed straight to the persistence call.
        ''' </summary>
        Private Sub DeleteMonthlyPayrollCasualSheet(MonthlyPayrollCasualSheet As Entities.MonthlyPayrollCasualSheet, Commit As Boolean)
            ValidateDeleteMonthlyPayrollCasualSheet(MonthlyPayrollCasualSheet)
            Dim Prst As New MonthlyPayrollCasualSheetPrst(DataContext)
            Prst.Delete(MonthlyPayrollCasualSheet, Commit)
        End Sub

        ''' <summary>
        ''' Returns the month's sheets, limited to employees returned for the user, optionally to
        ''' one employee state, and to one currency. A null or empty EmployeeStateCode turns the
        ''' state filter off, so every employee returned for the user qualifies.
        ''' </summary>
        Public Function GetMonthlyCasualSheetView(ClusterCode As String, PropertyCode As String, PayMonth As String,
                                                CurrencyCode As String, EmployeeStateCode As String, UserID As Integer) As List(Of Sheets.Casual) Implements Raldano.Daltedex.Interfaces.PR.IPR.GetMonthlyCasualSheetView
            'Get employees that match the required ID and state so that it can be used for more smarter criteria
            Dim Employees = (From E In GetHR.GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, True) Where String.IsNullOrEmpty(EmployeeStateCode) OrElse E.EmployeeStateCode = EmployeeStateCode)
            ' A sheet is kept only when its employee number appears in the Employees query and its
            ' employee's CurrencyCode equals the requested one. For example, with CurrencyCode
            ' "X", a sheet for a visible employee paid in another currency is dropped.
            Dim CasualSheetQry = From C In GetST.GetMonthlyPayrollCasualSheet(ClusterCode, PropertyCode, PayMonth) Where
                                     Employees.Any(Function(x) x.EmployeeNumber = C.EmployeeNumber) AndAlso C.MonthlyPayroll.Employee.CurrencyCode = CurrencyCode
            Return CreateCasualSheetView(CasualSheetQry)
        End Function

        ''' <summary>
        ''' Returns the stored sheet's view when one exists; otherwise it returns a default view
        ''' built from the employee record. The result is Nothing when there is no sheet and
        ''' GetHR.GetEmployees does not return that employee number.
        ''' </summary>
        Public Function GetMonthlyCasualSheetViewByEmployeeNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As Sheets.Casual Implements Raldano.Daltedex.Interfaces.PR.IPR.GetMonthlyCasualSheetViewByEmployeeNumber
            Dim CasualSheetQry = From C In GetST.GetMonthlyPayrollCasualSheet(ClusterCode, PropertyCode, PayMonth) Where C.EmployeeNumber = EmployeeNumber
            ' SingleOrDefault throws if more than one sheet matches the employee in the month, so
            ' this check also holds the rule of at most one sheet per employee per month. The same
            ' query runs here and again inside CreateCasualSheetView.
            If CasualSheetQry.SingleOrDefault IsNot Nothing Then
                Dim CasualSheetView = CreateCasualSheetView(CasualSheetQry)
                ' CreateCasualSheetView returns a list, so SingleOrDefault reduces it to the
                ' single view.
                Return CasualSheetView.SingleOrDefault
            Else
                ' No stored sheet: the view carries the employee's details with empty sheet
                ' figures.
                Dim DefaultCasualSheet = CreateCasualSheetWithDefaultValues(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
                Return DefaultCasualSheet.SingleOrDefault
            End If
        End Function

        ''' <summary>
        ''' Uses the same "D" payment-duration type filter as GetEmployeesForCasualSheets, but
        ''' returns the basic-details view and passes the type codes as one comma-joined string.
        ''' </summary>
        Public Function GetEmployeesForCasualSheet(ClusterCode As String, PropertyCode As String, UserID As Integer, CurrencyCode As String,
                                                  EmployeeStateCode As String) As List(Of Views.HR.EmployeeProfile.BasicDetails) Implements Raldano.Daltedex.Interfaces.PR.IPR.GetEmployeesForCasualSheet
            Dim EmployeeTypes = (From Type In GetST.GetEmployeeTypes(ClusterCode, PropertyCode) Where Type.PaymentDurationCode = "D" Select Type.EmployeeTypeCode).ToList
            ' For type codes A and B this gives "A,B"; with no matching types it gives an empty
            ' string.
            Dim EmployeeTypesStr = String.Join(",", EmployeeTypes)
            ' The integer UserID is converted with CStr because the shared helper takes it as a
            ' string.
            Return GetEmployeesBasicViewForSheets(ClusterCode, PropertyCode, CStr(UserID), CurrencyCode, EmployeeTypesStr, EmployeeStateCode)
        End Function

        ''' <summary>
        ''' Maps each sheet and its payroll employee into a Sheets.Casual view. Employee details are
        ''' reached through C.MonthlyPayroll.Employee, and the optional navigations (unit
        ''' occupation, separation reason, resident) fall back to an empty string when absent.
        ''' </summary>
        Private Function CreateCasualSheetView(CasualSheetQry As IQueryable(Of Entities.MonthlyPayrollCasualSheet)) As List(Of Sheets.Casual)

            ' AsEnumerable ends the database query here, so the projection runs in memory and can
            ' call GetST.EmployeeIsBlocked for each sheet. That call adds one lookup for every row
            ' returned.
            Dim CasualSheetView = (From C In CasualSheetQry.AsEnumerable Select New Sheets.Casual With
                                   {
                                       .ClusterCode = C.ClusterCode,
                                       .PropertyCode = C.PropertyCode,
                                       .PayMonth = C.PayMonth,
                                       .EmployeeNumber = C.EmployeeNumber,
                                       .EmployeeTypeCode = C.MonthlyPayroll.Employee.EmployeeTypeCode,
                                       .UnitID = C.MonthlyPayroll.Employee.UnitID,
                                       .UnitName = If(C.MonthlyPayroll.Employee.UnitOccupation IsNot Nothing, C.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitName, String.Empty),
                                       .UnitNameAlternate = If(C.MonthlyPayroll.Employee.UnitOccupation IsNot Nothing, C.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitNameAlternate, String.Empty),
                                       .OnVacation = C.MonthlyPayroll.Employee.OnVacation,
                                       .Blocked = GetST.EmployeeIsBlocked(C.ClusterCode, C.PropertyCode, C.EmployeeNumber, C.PayMonth),
                                       .SeparationDate = C.MonthlyPayroll.Employee.SeparationDate,
                                       .SeparationReason = If(C.MonthlyPayroll.Employee.SeparationReason IsNot Nothing, C.MonthlyPayroll.Employee.SeparationReason.Reason, String.Empty),
                                       .SuspendSalary = SuspnededEmployee,
                                       .CurrencyCode = C.MonthlyPayroll.Employee.CurrencyCode,
                                       .EmployeeStateCode = C.MonthlyPayroll.Employee.EmployeeStateCode,
                                       .NafeesID = If(C.MonthlyPayroll.Employee.Resident IsNot Nothing, C.MonthlyPayroll.Employee.Resident.NationalID, String.Empty),
                                       .IqamaID = If(C.MonthlyPayroll.Employee.Resident IsNot Nothing, C.MonthlyPayroll.Employee.Resident.IqamaID, String.Empty),
                                       .BorderID = If(C.MonthlyPayroll.Employee.Resident IsNot Nothing, C.MonthlyPayroll.Employee.Resident.BorderID, String.Empty),
                                       .EmployeeShortName = C.MonthlyPayroll.Employee.EmployeeShortName,
                                       .EmployeeShortNameAlternate = C.MonthlyPayroll.Employee.EmployeeShortNameAlternate,
                                       .EmployeeFullName = C.MonthlyPayroll.Employee.EmployeeFullName,
                                       .EmployeeFullNameAlternate = C.MonthlyPayroll.Employee.EmployeeFullNameAlternate,
                                       .EmployeeStandardName = C.MonthlyPayroll.Employee.EmployeeStandardName,
                                       .EmployeeStandardNameAlternate = C.MonthlyPayroll.Employee.EmployeeStandardNameAlternate,
                                       .WorkDays = C.WorkDays,
                                       .RestDays = C.RestDays,
                                       .RegularPaidLeavesCounterCredit = C.RegularPaidLeavesCounterCredit,
                                       .RegularPaidLeavesDays = C.RegularPaidLeavesDays,
                                       .RegularPaidLeavesAmount = C.RegularPaidLeavesAmount,
                                       .SpecialPaidLeavesCounterCredit = C.SpecialPaidLeavesCounterCredit,
                                       .SpecialPaidLeavesDays = C.SpecialPaidLeavesDays,
                                       .SpecialPaidLeavesAmount = C.SpecialPaidLeavesAmount,
                                       .UnpaidLeavesCounterCredit = C.UnpaidLeavesCounterCredit,
                                       .UnpaidLeavesDays = C.UnpaidLeavesDays,
                                       .PaidHajjLeavesCounterCredit = C.PaidHajjLeavesCounterCredit,
                                       .PaidHajjLeavesDays = C.PaidHajjLeavesDays,
                                       .PaidHajjLeavesAmount = C.PaidHajjLeavesAmount,
                                       .PaidMartyrLeavesCounterCredit = C.PaidMartyrLeavesCounterCredit,
                                       .PaidMartyrLeavesDays = C.PaidMartyrLeavesDays,
                                       .PaidMartyrLeavesAmount = C.PaidMartyrLeavesAmount,
                                       .WorkingHours = C.WorkingHours,
                                       .Notes = C.Notes,
                                       .TotalDaysMonthCount = C.TotalDaysMonthCount,
                                       .EntitledDaysLeftAllocated = C.EntitledDaysLeftAllocated,
                                       .AddToAllocatedByDaysLeftAllocated = C.AddToAllocatedByDaysLeftAllocated,
                                       .AddToAllocatedForTotalDaysMonthCount = C.AddToAllocatedForTotalDaysMonthCount,
                                       .GrossAmountTransfered_GeneralRules = C.GrosAmountTransfered_GeneralRules,
                                       .GrossAmountTransfered_SpecialRules = C.GrossAmountTransfered_SpecialRules,
                                       .NetAmountTransfered_SpecialRules = C.NetAmountTransfered_SpecialRules,
                                       .NetAmountTransfered_GeneralRules = C.NetAmountTransfered_GeneralRules
                                   }).ToList

            Return CasualSheetView

        End Function

        ''' <summary>
        ''' Builds the view for an employee with no stored sheet. Identity, unit, status and name
        ''' fields come from the employee record, while work days, leave counters, amounts and notes
        ''' are not set and keep their type defaults. The list holds one element per matching
        ''' employee, or none if the number is not found.
        ''' </summary>
        Private Function CreateCasualSheetWithDefaultValues(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As List(Of Sheets.Casual)
            ' AsEnumerable applies the employee-number filter in memory, so every employee that
            ' GetEmployees returns for the cluster and property is read to find one match.
            Dim CasualSheetView = (From E In GetHR.GetEmployees(ClusterCode, PropertyCode, True).AsEnumerable Where E.EmployeeNumber = EmployeeNumber Select New _
                                               Sheets.Casual With
                                   {
                                       .ClusterCode = ClusterCode,
                                       .PropertyCode = PropertyCode,
                                       .PayMonth = PayMonth,
                                       .EmployeeNumber = E.EmployeeNumber,
                                       .EmployeeTypeCode = E.EmployeeTypeCode,
                                       .UnitID = E.UnitID,
                                       .UnitName = If(E.UnitOccupation IsNot Nothing, E.UnitOccupation.AdminUnit.UnitName, String.Empty),
                                       .UnitNameAlternate = If(E.UnitOccupation IsNot Nothing, E.UnitOccupation.AdminUnit.UnitNameAlternate, String.Empty),
                                       .OnVacation = E.OnVacation,
                                       .Blocked = GetST.EmployeeIsBlocked(ClusterCode, PropertyCode, EmployeeNumber, PayMonth),
                                       .SeparationDate = E.SeparationDate,
                                       .SeparationReason = If(E.SeparationReason IsNot Nothing, E.SeparationReason.Reason, String.Empty),
                                       .SuspendSalary = SuspnededEmployee,
                                       .CurrencyCode = E.CurrencyCode,
                                       .EmployeeStateCode = E.EmployeeStateCode,
                                       .NafeesID = If(E.Resident IsNot Nothing, E.Resident.NationalID, String.Empty),
                                       .IqamaID = If(E.Resident IsNot Nothing, E.Resident.IqamaID, String.Empty),
                                       .BorderID = If(E.Resident IsNot Nothing, E.Resident.BorderID, String.Empty),
                                       .EmployeeShortName = E.EmployeeShortName,
                                       .EmployeeShortNameAlternate = E.EmployeeShortNameAlternate,
                                       .EmployeeFullName = E.EmployeeFullName,
                                       .EmployeeFullNameAlternate = E.EmployeeFullNameAlternate,
                                       .EmployeeStandardName = E.EmployeeStandardName,
                                       .EmployeeStandardNameAlternate = E.EmployeeStandardNameAlternate
                                   }).ToList
            Return CasualSheetView
        End Function

#End Region

#Region "City Ledger"
        ''' <summary>
        ''' Combines the ledger row for one document and employee, if there is one, with the
        ''' employee record, the blocked status and the month's basic salary. When there is no
        ''' ledger row, the view is still returned, with CityLedgerAmount 0 and empty Notes.
        ''' </summary>
        Public Function GetCityLedgerDocumentSheetViewByEmployeeNumber(ClusterCode As String, PropertyCode As String,
                                                              PayMonth As String, DocumentNumber As String, EmployeeNumber As String) As Sheets.CityLedger Implements Raldano.Daltedex.Interfaces.PR.IPR.GetCityLedgerDocumentSheetViewByEmployeeNumber
            ' Entity is Nothing when the employee has no line on this document, and each use of it
            ' below is guarded for that case.
            Dim Entity As Entities.MonthlyPayrollCityLedger = GetCityLedger(ClusterCode, PropertyCode, PayMonth, DocumentNumber, EmployeeNumber)
            Dim Employee = GetHR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            ' CityLedgerAmount uses GetValueOrDefault, so a stored null amount also reads as 0,
            ' the same as a missing row.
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

        ''' <summary>
        ''' Lists each distinct document number recorded in the month's city ledger rows. Several
        ''' employee rows on one document collapse to a single entry.
        ''' </summary>
        Public Function GetCityLedgerDocuments(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of String) Implements Raldano.Daltedex.Interfaces.PR.IPR.GetCityLedgerDocuments
            Dim Qry = (From CityLedger In GetMonthlyPayrollCityLegers(ClusterCode, PropertyCode, PayMonth)).Select(Function(CityLedger) CityLedger.DocumentNumber).Distinct
            Return Qry.ToList
        End Function
#End Region
        'Check Duplicate
        Public Function CityLedgerDocumentExists(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String) As Boolean Implements Raldano.Daltedex.Interfaces.PR.IPR.CityLedgerDocumentExists
            ' Checks whether a document number is already used within the month. FirstOrDefault
            ' stops at the first row carrying that number, so the result depends only on whether
            ' such a row exists, not on how many employees the document covers.
            Dim CityLegerDocument = (From CityLeger In GetMonthlyPayrollCityLegers(ClusterCode, PropertyCode, PayMonth) Where CityLeger.DocumentNumber = DocumentNumber).FirstOrDefault
            Return CityLegerDocument IsNot Nothing
        End Function

    End Class
End Namespace
