' Overtime paid at an assigned rate is read, shaped into sheet rows and saved here, along with
' helpers that turn overtime hours into days and accrued overtime into a vacation entry. Every
' sheet view and the document list start from GetOvertimewithAssignedRateByPayrollMonth for one
' month, then filter by date, document or employee. The views then copy employee and unit details
' into OvertimeSheetWithAssignedRate rows. Insert and update first fill the entity through
' SetOvertimeWithAssignedRateEntityData, then validate it. They write through an OvertimePrst
' bound to the shared DataContext and finish with SaveChanges(Commit).
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculations
Imports Raldano.Daltedex.Entities.Extensions.Xml.ADD
Imports Raldano.Daltedex.Entities.Extensions.Xml.TRN
Imports Raldano.Daltedex.Entities.Extensions.Xml.EVN
Imports Raldano.Daltedex.Entities.Extensions.Xml.EXT
Imports Raldano.Daltedex.Interfaces
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Persistence

Namespace Daltedex.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR

#Region "Overtime Sheet"

#Region "Private Methods"

    ''' <summary>
    ''' Sets the overtime's days, amount and salary in place. Days are hours divided by the
    ''' scheduled shift's rate hours, optionally scaled by OTRate. For example, 6 hours on an 8-hour
    ''' shift gives 0.75 days. With method 2, the setup flag on and OTRate 1.5, that becomes 1.125,
    ''' stored as 1.13.
    ''' </summary>
    Private Sub CalculateOvertimesheet(Overtime As Entities.Overtime, EmployeeMonthlyPayroll As MonthlyPayroll)
        Dim HR = GetHR()
        Dim ST = GetST()
        Dim Property1 = ST.GetProperty(Overtime.ClusterCode, Overtime.PropertyCode)
        Dim OvertimeRateHours As Decimal = GetOvertimeRateHours(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.EmployeeNumber, Overtime.OTDate)
        ' The salary is fetched with the month's payroll passed along and is stored unchanged as
        ' OTSalary.
        Dim OvertimeSalary = HR.GetEmployeeOvertimeSalary(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.EmployeeNumber, Overtime.PayMonth, EmployeeMonthlyPayroll)
        ' A shift with zero rate hours yields zero days instead of a division by zero.
        Dim ScheduledOvertimeDays As Decimal = If(OvertimeRateHours = 0, 0, Overtime.OTHours / OvertimeRateHours)
        ' The rate multiplier is applied only when both conditions hold: CompansationMethodID is 2
        ' and the property's overtime setup enables MultiplyAccrualOvertimeDaysbyOvertimeRate.
        If (Overtime.CompansationMethodID = 2) AndAlso (ST.GetOvertimeSetup(Overtime.ClusterCode, Overtime.PropertyCode).MultiplyAccrualOvertimeDaysbyOvertimeRate = True) Then
            ScheduledOvertimeDays = ScheduledOvertimeDays * Overtime.OTRate
        End If
        ' Rounds to two places, with midpoints rounded away from zero, so 1.125 becomes 1.13
        ' rather than 1.12.
        Overtime.OTDays = Math.Round(ScheduledOvertimeDays, 2, MidpointRounding.AwayFromZero)
        ' The amount uses raw hours times the pay rate and is not affected by the day calculation
        ' above, e.g. 50 × 6 = 300.
        Overtime.OTAmount = Overtime.PayRate * Overtime.OTHours
        Overtime.OTSalary = OvertimeSalary
    End Sub

    ''' <summary>
    ''' The month's existing overtime vacations are always deleted first, so running this again
    ''' for the same month replaces the entry rather than adding a second one.
    ''' </summary>
    Private Sub ConvertAccruedOvertime(ClusterCode As String, PropertyCode As String, PayMonth As String,
                            EmployeeNumber As String, DifferenceOvertimedays As Decimal, Commit As Boolean)
        Dim HR = GetHR()
        Dim Employee As Employee = HR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        ' For employees whose payment duration code is anything other than "M", the month's
        ' overtime vacations are only removed and no replacement is inserted.
        If Employee.EmployeeType.PaymentDurationCode <> "M" Then
            'Remove Accrued Overtime vacations
            DeleteOvertimeEmployeeVacations(Employee, GetPayrollMonth(ClusterCode, PropertyCode, PayMonth).EndDate, Commit)
            Return
        End If
        Dim ST = GetST()
        Dim Property1 = ST.GetProperty(ClusterCode, PropertyCode)
        ' The payroll month's end date serves both as the cut-off for deleting vacations and as
        ' the date of the new vacation entry.
        Dim PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
        'Remove Accrued Overtime vacations
        DeleteOvertimeEmployeeVacations(Employee, PayrollMonth.EndDate, Commit)
        'CalculateAccrualOvertime
        InsertOvertimeEmployeeVacation(ClusterCode, PropertyCode, EmployeeNumber, Property1.AttendanceSetup.OvertimeVacationTypeCode, PayrollMonth.EndDate, PayMonth, DifferenceOvertimedays, Commit)
        End Sub

    ''' <summary>
    ''' Returns OTRateHours from the shift scheduled for the employee on the overtime date.
    ''' CalculateOvertimesheet uses this value as the divisor that turns hours into days.
    ''' </summary>
    Private Function GetOvertimeRateHours(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, OvertimeDate As Date) As Decimal
        Dim ScheduledShift As TKShift = GetTK.GetEmployeeScheduledShift(ClusterCode, PropertyCode, EmployeeNumber, OvertimeDate)
        Return ScheduledShift.OTRateHours
    End Function

#End Region

#Region " OvertimeSheet With Assigned Rate"

    ''' <summary>
    ''' Builds sheet rows for one document on one date. Only employees returned for the user are
    ''' included, matched by currency and, when given, by state and type.
    ''' </summary>
    Public Function GetOvertimeSheetWithAssignedRateViewByDocumentNumber(ClusterCode As String, Propertycode As String, PayMonth As String, OTDate As Date, DocumentNumber As String, UserID As Integer,
                                                                         CurrencyCode As String, EmployeeTypes As List(Of String), EmployeeStateCode As String) As List(Of OvertimeSheetWithAssignedRate) Implements IPR.GetOvertimeSheetWithAssignedRateViewByDocumentNumber
        ' A missing type list is treated like an empty one, which disables the type filter.
        If EmployeeTypes Is Nothing Then
            EmployeeTypes = New List(Of String)
        End If
        ' An empty state code or an empty type list means no filtering on that field. Currency
        ' must always match exactly.
        Dim EmployeesByUserIDQuery = From E In GetHR.GetEmployeesByUserID(ClusterCode, Propertycode, UserID, True)
                                     Where (String.IsNullOrEmpty(EmployeeStateCode) OrElse E.EmployeeStateCode = EmployeeStateCode) AndAlso
                                           (EmployeeTypes.Count = 0 OrElse EmployeeTypes.Contains(E.EmployeeTypeCode)) AndAlso
                                           E.CurrencyCode = CurrencyCode
        Dim OvertimesQuery = GetOvertimewithAssignedRateByPayrollMonth(ClusterCode, Propertycode, PayMonth)
        ' The Any clause keeps only overtime rows whose employee passed the user, state, type and
        ' currency filter above.
        Dim TimeSheetQuery = From O In OvertimesQuery
                             Where O.OTDate = OTDate AndAlso
                                   O.DocumentNumber = DocumentNumber AndAlso
                                   EmployeesByUserIDQuery.Any(Function(x) x.EmployeeNumber = O.EmployeeNumber)
                             Select O
        ' AsEnumerable makes the projection run in memory, which allows EmployeeIsBlocked to be
        ' called once for each row.
        Return (From T In TimeSheetQuery.AsEnumerable Select New OvertimeSheetWithAssignedRate() With
                                {.ClusterCode = T.Employee.ClusterCode,
                                 .PropertyCode = T.Employee.PropertyCode,
                                 .PayMonth = PayMonth,
                                 .OTDate = OTDate,
                                 .DocumentNumber = DocumentNumber,
                                .EmployeeNumber = T.EmployeeNumber,
                                .EmployeeFullName = T.Employee.EmployeeFullName,
                                .EmployeeFullNameAlternate = T.Employee.EmployeeFullNameAlternate,
                                .EmployeeShortName = T.Employee.EmployeeShortName,
                                .EmployeeStandardName = T.Employee.EmployeeStandardName,
                                    .UnitID = T.Employee.UnitOccupation.UnitID,
                                    .UnitName = T.Employee.UnitOccupation.AdminUnit.UnitName,
                                    .UnitNameAlternate = T.Employee.UnitOccupation.AdminUnit.UnitNameAlternate,
                                    .EmployeeStateCode = T.Employee.EmployeeStateCode,
                                    .OnVacation = T.Employee.OnVacation,
                                    .Blocked = GetST.EmployeeIsBlocked(ClusterCode, Propertycode, T.EmployeeNumber),
                                .EmployeeShortNameAlternate = T.Employee.EmployeeShortNameAlternate,
                                .EmployeeStandardNameAlternate = T.Employee.EmployeeStandardNameAlternate,
                                .OTHours = T.OTHours,
                                .PayRate = T.PayRate}).ToList
    End Function

    ''' <summary>
    ''' Lists all of one employee's assigned-rate overtime in the month, with no user or currency
    ''' filtering. EmployeeStateCode, OnVacation and Blocked are not set here, so they keep their
    ''' defaults.
    ''' </summary>
    Public Function GetOvertimeSheetWithAssignedRateViewByEmployee(ClusterCode As String, Propertycode As String, PayMonth As String, EmployeeNumber As String) As List(Of OvertimeSheetWithAssignedRate) Implements IPR.GetOvertimeSheetWithAssignedRateViewByEmployee
        Dim OvertimesQuery = GetOvertimewithAssignedRateByPayrollMonth(ClusterCode, Propertycode, PayMonth)
        Dim TimeSheetQuery = From O In OvertimesQuery
                             Where O.EmployeeNumber = EmployeeNumber
                             Select O
        ' Cluster and property codes come from the parameters rather than from the employee
        ' record.
        Return (From T In TimeSheetQuery.AsEnumerable Select New OvertimeSheetWithAssignedRate() With
                                {.ClusterCode = ClusterCode,
                                 .PropertyCode = Propertycode,
                                 .PayMonth = PayMonth,
                                 .OTDate = T.OTDate,
                                 .DocumentNumber = T.DocumentNumber,
                                .EmployeeNumber = T.EmployeeNumber,
                                .EmployeeFullName = T.Employee.EmployeeFullName,
                                .EmployeeFullNameAlternate = T.Employee.EmployeeFullNameAlternate,
                                .EmployeeShortName = T.Employee.EmployeeShortName,
                                .EmployeeStandardName = T.Employee.EmployeeStandardName,
                                    .UnitID = T.Employee.UnitOccupation.UnitID,
                                    .UnitName = T.Employee.UnitOccupation.AdminUnit.UnitName,
                                    .UnitNameAlternate = T.Employee.UnitOccupation.AdminUnit.UnitNameAlternate,
                                .EmployeeShortNameAlternate = T.Employee.EmployeeShortNameAlternate,
                                .EmployeeStandardNameAlternate = T.Employee.EmployeeStandardNameAlternate,
                                 .OTHours = T.OTHours,
                                 .PayRate = T.PayRate}).ToList
    End Function

    ''' <summary>
    ''' Returns one sheet row for an employee within a document. If there is no overtime record, the
    ''' row carries the employee's details with zero hours and zero rate.
    ''' </summary>
    Public Function GetOvertimeDocumentSheetWithAssignedRateViewByEmployeeNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, OTDate As Date, DocumentNumber As String, EmployeeNumber As String) As OvertimeSheetWithAssignedRate _
        Implements IPR.GetOvertimeDocumentSheetWithAssignedRateViewByEmployeeNumber
        Dim Overtime As Entities.Overtime = GetOvertime(ClusterCode, PropertyCode, OTDate, DocumentNumber, EmployeeNumber)
        ' A record whose Fixed flag is not set is handled as if no record existed, so it too
        ' produces zero hours and rate.
        If Not Overtime Is Nothing Then
            If Not Overtime.Fixed Then
                Overtime = Nothing
            End If
        End If
        Dim Employee As Employee
        If (Overtime Is Nothing) Then
            ' Without a usable overtime record, the employee is loaded from HR so that the name
            ' and unit fields can still be filled.
            Employee = GetHR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        Else
            Employee = Overtime.Employee
        End If

        Return New OvertimeSheetWithAssignedRate() With
                                {.ClusterCode = ClusterCode,
                                 .PropertyCode = PropertyCode,
                                 .PayMonth = PayMonth,
                                 .OTDate = OTDate,
                                 .DocumentNumber = DocumentNumber,
                                .EmployeeNumber = Employee.EmployeeNumber,
                                .EmployeeFullName = Employee.EmployeeFullName,
                                .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                .EmployeeShortName = Employee.EmployeeShortName,
                                .EmployeeStandardName = Employee.EmployeeStandardName,
                                    .UnitID = Employee.UnitOccupation.UnitID,
                                    .UnitName = Employee.UnitOccupation.AdminUnit.UnitName,
                                    .UnitNameAlternate = Employee.UnitOccupation.AdminUnit.UnitNameAlternate,
                                    .EmployeeStateCode = Employee.EmployeeStateCode,
                                    .OnVacation = Employee.OnVacation,
                                    .Blocked = GetST.EmployeeIsBlocked(ClusterCode, PropertyCode, EmployeeNumber),
                                .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                 .OTHours = If(Overtime Is Nothing, 0, Overtime.OTHours),
                                 .PayRate = If(Overtime Is Nothing, 0, Overtime.PayRate)}
    End Function

    ''' <summary>
    ''' Returns each distinct document number that has assigned-rate overtime on the given date
    ''' within the month.
    ''' </summary>
    Public Function GetOvertimeDocumentsWithAssignedRate(ClusterCode As String, PropertyCode As String, PayMonth As String, OTDate As Date) As List(Of String) Implements IPR.GetOvertimeDocumentsWithAssignedRate
        Dim OvertimesQuery = GetOvertimewithAssignedRateByPayrollMonth(ClusterCode, PropertyCode, PayMonth)
        Dim DocumentsQuery = (From D In OvertimesQuery
                             Where D.OTDate = OTDate).Select(Function(D) D.DocumentNumber).Distinct
        Return DocumentsQuery.ToList
    End Function

    ''' <summary>
    ''' Creates a new overtime record from its key fields, fills hours, rate and amount, validates
    ''' it, then inserts and saves it.
    ''' </summary>
    Public Sub InsertOvertimeWithAssignedRate(ClusterCode As String, PropertyCode As String, PayMonth As String, OTDate As Date, DocumentNumber As String, EmployeeNumber As String, PayRate As Decimal, OTHours As Decimal, OTAmount As Decimal, Commit As Boolean) Implements IPR.InsertOvertimeWithAssignedRate
        Dim entityOvertime As New Entities.Overtime With {.ClusterCode = ClusterCode,
                                                 .PropertyCode = PropertyCode,
                                                 .OTDate = OTDate,
                                                 .PayMonth = PayMonth,
                                                 .DocumentNumber = DocumentNumber,
                                                 .EmployeeNumber = EmployeeNumber}
        ' The data is set before validation runs, so the insert check sees the final hours, rate
        ' and amount.
        SetOvertimeWithAssignedRateEntityData(entityOvertime, entityOvertime.PayMonth, OTHours, PayRate, OTAmount)
        ValidateInsertOvertimeSheetwithAssignedRate(entityOvertime)
        Dim OvertimePrst As New DBContext.OvertimePrst(DataContext)
        OvertimePrst.Insert(entityOvertime, Commit)
        ' Commit is passed both to the insert call and to SaveChanges.
        SaveChanges(Commit)
    End Sub

    ''' <summary>
    ''' Loads the existing record by cluster, property, date, document and employee. It then
    ''' overwrites its pay month, hours, rate and amount and validates the result with the update
    ''' rule.
    ''' </summary>
    Public Sub UpdateOvertimeWithAssignedRate(ClusterCode As String, PropertyCode As String, PayMonth As String, OTDate As Date, DocumentNumber As String, EmployeeNumber As String, PayRate As Decimal, OTHours As Decimal, OTAmount As Decimal, Commit As Boolean) Implements IPR.UpdateOvertimeWithAssignedRate
        Dim entityOvertime As Entities.Overtime = GetOvertime(ClusterCode, PropertyCode, OTDate, DocumentNumber, EmployeeNumber)
        SetOvertimeWithAssignedRateEntityData(entityOvertime, PayMonth, OTHours, PayRate, OTAmount)
        ValidateOvertimeWithAssignedRate(entityOvertime)
        Dim OvertimePrst As New DBContext.OvertimePrst(DataContext)
        ' Update is called with False. Whether the change is committed depends only on
        ' SaveChanges(Commit) on the next line.
        OvertimePrst.Update(entityOvertime, False)
        SaveChanges(Commit)
    End Sub

    ''' <summary>
    ''' Finds the record by its full key and hands it to the persistence delete, passing Commit
    ''' directly. No separate SaveChanges call follows.
    ''' </summary>
    Public Sub DeleteOvertimeWithAssignedRate(ClusterCode As String, PropertyCode As String, OTDate As Date, DocumentNumber As String, EmployeeNumber As String, Commit As Boolean) Implements IPR.DeleteOvertimeWithAssignedRate
        Dim entityOvertime As Entities.Overtime = GetOvertime(ClusterCode, PropertyCode, OTDate, DocumentNumber, EmployeeNumber)
        Dim OvertimePrst As New DBContext.OvertimePrst(DataContext)
        OvertimePrst.Delete(entityOvertime, Commit)
    End Sub

#End Region

#End Region

End Class
End Namespace
