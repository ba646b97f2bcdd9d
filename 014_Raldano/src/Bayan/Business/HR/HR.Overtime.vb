' Overtime records for payroll are read, priced and maintained here. The read methods turn a
' month's overtime into per-employee sheet views, document lists and existence checks. Every write
' goes through the same path. An entity is built or loaded, validated, and passed to
' CalculateOvertimesheet with the employee's monthly payroll. That step fills days, pay rate,
' amount and salary. The entity is then persisted through OvertimePrst, and ConvertAccruedOvertime
' adjusts the accrual balance. Inner calls always pass Commit False, so each public write calls
' SaveChanges(Commit) once as its last step and chained calls share one save.
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Bayan.Interfaces.HR
Imports System.Linq.Expressions
Imports Raldano.Core
Imports System.Reflection
Imports System.Transactions
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Interfaces.ST
Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits Raldano.Bayan.Base.BusinessManagerBase
        Implements IHR
        ''' <summary>
        ''' The month's overtime comes from the rate-calculated query and is then narrowed to one
        ''' employee before it is shaped into sheet rows. An employee with no overtime that month
        ''' gets an empty list.
        ''' </summary>
        Public Function GetOvertimeSheetViewByEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As System.Collections.Generic.List(Of Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.Overtime) Implements Raldano.Bayan.Interfaces.HR.IHR.GetOvertimeSheetViewByEmployee
            Dim ovrs = GetOvertimewithCalculatedRateByPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            Dim ovrsbe = From E In ovrs Where E.EmployeeNumber = EmployeeNumber
            Dim Sheet = CreateOvertimeSheetView(ovrsbe)
            Return Sheet.ToList
        End Function
        ''' <summary>
        ''' Builds a single sheet row for one document, date and employee. When no stored overtime
        ''' exists, defaults are filled in so the row can be used as an input template.
        ''' </summary>
        Public Function GetOvertimeDocumentSheetViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.Overtime Implements Raldano.Bayan.Interfaces.HR.IHR.GetOvertimeDocumentSheetViewByEmployeeNumber
            Dim Overtime = GetOvertime(ClusterCode, PropertyCode, OvertimeDate, DocumentNumber, EmployeeNumber)
            Dim e = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            ' A Fixed overtime record is treated as if it did not exist, so the view shows
            ' defaults rather than its stored values. The view's Blocked field below is computed
            ' separately by IsEmployeeBlocked and does not use this local.
            Dim Blocked = Overtime IsNot Nothing AndAlso Overtime.Fixed : If Blocked Then Overtime = Nothing
            ' With no stored record, the type code is "N" only when the date is neither the
            ' employee's scheduled off day nor a public holiday, and "H" otherwise. OTRate then
            ' reads .OTTypeCode, which is assigned earlier in this same initializer, so these two
            ' members must stay in this order. The default CompensationMethodID of 1 matches the
            ' non-accrued code used by InsertOvertime.
            Dim oView = New Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.Overtime With
    {
        .ClusterCode = ClusterCode,
        .PropertyCode = PropertyCode,
        .PayMonth = PayMonth,
        .OTDate = OvertimeDate,
        .DocumentNumber = DocumentNumber,
        .EmployeeNumber = e.EmployeeNumber,
        .EmployeeShortName = e.EmployeeShortName,
        .EmployeeShortNameAlternate = e.EmployeeShortNameAlternate,
        .EmployeeStandardName = e.EmployeeStandardName,
        .EmployeeStandardNameAlternate = e.EmployeeStandardNameAlternate,
        .EmployeeFullName = e.EmployeeFullName,
        .EmployeeFullNameAlternate = e.EmployeeFullNameAlternate,
        .UnitID = e.UnitID,
        .UnitName = If(e.UnitOccupation Is Nothing, String.Empty, e.UnitOccupation.AdminUnit.UnitName),
        .UnitNameAlternate = If(e.UnitOccupation Is Nothing, String.Empty, e.UnitOccupation.AdminUnit.UnitNameAlternate),
            .OnVacation = e.OnVacation,
            .Blocked = IsEmployeeBlocked(ClusterCode, PropertyCode, EmployeeNumber, PayMonth),
            .OTRateHours = GetOvertimeRateHours(ClusterCode, PropertyCode, EmployeeNumber, OvertimeDate),
            .Accrued = If(Overtime Is Nothing, False, Overtime.Accrued),
            .OTTypeCode = If(Overtime Is Nothing, If((Not GetTK.EmployeeHasScheduledOffDay(ClusterCode, PropertyCode, EmployeeNumber, OvertimeDate) AndAlso Not GetTK.PublicHolidayExists(ClusterCode, PropertyCode, OvertimeDate)), "N", "H"), Overtime.OTTypeCode),
            .OTRate = If(Overtime Is Nothing, GetST.GetOvertimeType(ClusterCode, PropertyCode, .OTTypeCode).OTRate, Overtime.OTRate),
            .OTHours = If(Overtime Is Nothing, 0, Overtime.OTHours),
            .OTDays = If(Overtime Is Nothing, 0, Overtime.OTDays),
            .AddedByTK = If(Overtime Is Nothing, False, Overtime.AddedByTK),
            .EmployeeStateCode = e.EmployeeStateCode,
            .SuspendSalary = False,
            .CompensationMethodID = If(Overtime Is Nothing, 1, Overtime.CompansationMethodID)
            }
            Return oView
        End Function
        ''' <summary>
        ''' Returns each document number used on the given date within the pay month once, however
        ''' many employees the document holds.
        ''' </summary>
        Public Function GetOvertimeDocuments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date) As List(Of String) Implements Raldano.Bayan.Interfaces.HR.IHR.GetOvertimeDocuments
            Dim Overtimes = GetOvertimewithCalculatedRateByPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            Dim DocumentNumbers = (From D In Overtimes Where D.OTDate = OvertimeDate Select D.DocumentNumber).Distinct
            Return DocumentNumbers.ToList
        End Function
        ''' <summary>
        ''' Matches on date and document number across all employees of the month, so one row for
        ''' any employee is enough to return True. It uses the plain monthly sheet rather than the
        ''' rate-calculated query.
        ''' </summary>
        Public Function OvertimeDocumentExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OTDate As Date, ByVal DocumentNumber As String) As Boolean Implements Raldano.Bayan.Interfaces.HR.IHR.OvertimeDocumentExists
            Dim Overtimes = GetOvertimeSheetByPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            Dim ExistingOvertime = (From Overtime In Overtimes Where Overtime.OTDate = OTDate _
                                                            AndAlso Overtime.DocumentNumber = DocumentNumber).FirstOrDefault
            If ExistingOvertime Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Function
        ''' <summary>
        ''' Returns the per-hour overtime pay, rounded to the employee's currency decimals. The
        ''' Hourly branch divides by nothing, so it needs no zero guard.
        ''' </summary>
        Public Function GetOvertimePayRate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal EmployeeNumber As String, ByVal OvertimeRate As Decimal) As Decimal Implements Raldano.Bayan.Interfaces.HR.IHR.GetOvertimePayRate
            Dim P = GetST.GetProperty(ClusterCode, PropertyCode)
            Dim Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim MonthlyPayroll = GetST.GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            Dim SalaryAmount = GetEmployeeOvertimeSalary(ClusterCode, PropertyCode, EmployeeNumber, PayMonth, MonthlyPayroll)
            Dim OvertimeRateHours = GetOvertimeRateHours(ClusterCode, PropertyCode, EmployeeNumber, OvertimeDate)
            Dim PayrollDays = GetEmployeeOvertimePayrollDays(ClusterCode, PropertyCode, EmployeeNumber, PayMonth)
            Dim S = Employee.Currency.CurrencyDecimals
            Dim Rate As Decimal
            ' The salary is scaled to one hour. Daily: 100 * 1.5 / 8 = 18.75. Hourly: the salary
            ' is already per hour. Otherwise, for example, 3000 * 1.5 / (30 * 8) = 18.75. A zero
            ' OvertimeRateHours or PayrollDays gives a zero rate instead of a division error.
            Select Case Employee.EmployeeType.PaymentDurationCode
                Case "D"
                    Rate = If(OvertimeRateHours = 0D, 0D, SalaryAmount * OvertimeRate / OvertimeRateHours)
                Case "H"
                    Rate = SalaryAmount * OvertimeRate
                Case Else
                    Rate = If(PayrollDays = 0D OrElse OvertimeRateHours = 0D, 0D, SalaryAmount * OvertimeRate / (PayrollDays * OvertimeRateHours))
            End Select

            ' Rounding is away from zero, so with two currency decimals 18.755 becomes 18.76
            ' rather than 18.75.
            Rate = Math.Round(Rate, S, MidpointRounding.AwayFromZero)
            Return Rate
        End Function
        ''' <summary>
        ''' Fills the entity's derived fields in place from its hours, rate, compensation method and
        ''' the supplied payroll. Callers must set OTHours, OTRate and CompansationMethodID
        ''' beforehand.
        ''' </summary>
        Public Sub CalculateOvertimesheet(ByVal Overtime As Raldano.Bayan.Entities.Overtime, ByVal EmployeeMonthlyPayroll As Raldano.Bayan.Entities.MonthlyPayroll, ByVal Commit As Boolean)
            Dim STBusiness = GetST()
            Dim [Property] = STBusiness.GetProperty(Overtime.ClusterCode, Overtime.PropertyCode)
            Dim OvertimeRateHours = GetOvertimeRateHours(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.EmployeeNumber, Overtime.OTDate)
            Dim SalaryAmount = GetEmployeeOvertimeSalary(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.EmployeeNumber, Overtime.PayMonth, EmployeeMonthlyPayroll)
            ' Hours are converted to days of the employee's rate hours, for example 4 / 8 = 0.5.
            ' Zero rate hours give zero days.
            Dim Days = If(OvertimeRateHours = 0D, 0D, Overtime.OTHours / OvertimeRateHours)
            ' Only for accrued overtime (method 2), and only when the setup flag is on, the days
            ' are scaled by the overtime rate, for example 0.5 * 1.5 = 0.75. The result is then
            ' rounded to two decimals.
            If Overtime.CompansationMethodID = 2 AndAlso STBusiness.GetOvertimeSetup(Overtime.ClusterCode, Overtime.PropertyCode).MultiplyAccrualOvertimeDaysbyOvertimeRate Then Days *= Overtime.OTRate
            Overtime.OTDays = Math.Round(Days, 2, MidpointRounding.AwayFromZero)
            Overtime.PayRate = GetOvertimePayRate(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.PayMonth, Overtime.OTDate, Overtime.EmployeeNumber, Overtime.OTRate)
            ' The amount is the rounded hourly pay times the hours, for example 18.75 * 4 = 75.
            Overtime.OTAmount = Overtime.PayRate * Overtime.OTHours
            Overtime.OTSalary = SalaryAmount
            SaveChanges(Commit)
        End Sub
        Public Sub InsertOvertime(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal OvertimeTypeCode As String, ByVal OvertimeRate As Decimal, ByVal OvertimeHours As Decimal, ByVal Accrued As Boolean, ByVal UserID As Integer, ByVal Commit As Boolean) Implements IHR.InsertOvertime
            ' Accrued maps to compensation method 2 and non-accrued to method 1. The rest of this
            ' code tests for these two values.
            Dim comp = If(Accrued = False, 1, 2)
            Dim Overtime = InstantiateOvertime(ClusterCode, PropertyCode, PayMonth, OvertimeDate, DocumentNumber, EmployeeNumber, OvertimeTypeCode, OvertimeRate, OvertimeHours, comp, Nothing, False, False, False)
            ' Validation runs before any calculation or persistence, under the HR module.
            ValidateInsertOvertime(Overtime, UserID, SystemModules.HR)
            Dim EmployeeMonthlyPayroll = GetST.GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            ' The calculation must come before the insert and the accrual conversion, because both
            ' use the OTDays it produces.
            CalculateOvertimesheet(Overtime, EmployeeMonthlyPayroll, False)
            Dim OTPrst = New OvertimePrst(DataContext)
            OTPrst.Insert(Overtime, False)
            ' The accrual balance grows by the new record's days only when the overtime is
            ' accrued.
            If Overtime.CompansationMethodID = 2 Then ConvertAccruedOvertime(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, Overtime.OTDays, UserID, False)
            SaveChanges(Commit)
        End Sub
        ''' <summary>
        ''' Follows the same steps as InsertOvertime. The difference is that the entity carries the
        ''' time-keeping posting ID, its first flag argument is True where InsertOvertime passes
        ''' False, and validation runs under the TK module.
        ''' </summary>
        Public Sub InsertTimeKeepingOvertime(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal OvertimeTypeCode As String, ByVal OvertimeRate As Decimal, ByVal OvertimeHours As Decimal, ByVal Accrued As Boolean, ByVal TKPostingID As Integer, ByVal UserID As Integer, ByVal Commit As Boolean)
            Dim comp = If(Accrued = False, 1, 2)
            Dim Overtime = InstantiateOvertime(ClusterCode, PropertyCode, PayMonth, OvertimeDate, DocumentNumber, EmployeeNumber, OvertimeTypeCode, OvertimeRate, OvertimeHours, comp, TKPostingID, True, False, False)
            ValidateInsertOvertime(Overtime, UserID, SystemModules.TK)
            Dim EmployeeMonthlyPayroll = GetST.GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            CalculateOvertimesheet(Overtime, EmployeeMonthlyPayroll, False)
            Dim OTPrst = New OvertimePrst(DataContext)
            OTPrst.Insert(Overtime, False)
            If Overtime.CompansationMethodID = 2 Then ConvertAccruedOvertime(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, Overtime.OTDays, UserID, False)
            SaveChanges(Commit)
        End Sub
        ''' <summary>
        ''' The record is located by its original employee number, so changing the employee cannot
        ''' be done by editing the loaded entity.
        ''' </summary>
        Public Sub UpdateOvertime(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal OriginalEmployeeNumber As String, ByVal NewEmployeeNumber As String, ByVal OvertimeTypeCode As String, ByVal OvertimeRate As Decimal, ByVal OvertimeHours As Decimal, ByVal Accrued As Boolean, ByVal UserID As Integer, ByVal Commit As Boolean) Implements IHR.UpdateOvertime
            Dim Overtime = GetOvertime(ClusterCode, PropertyCode, OvertimeDate, DocumentNumber, OriginalEmployeeNumber)
            Dim comp = If(Accrued, 2, 1)
            ' Moving overtime to another employee deletes the old record, which reverses its
            ' accrual, and inserts a fresh one, which recalculates and re-accrues it. The loaded
            ' Overtime is not used on this branch.
            If OriginalEmployeeNumber <> NewEmployeeNumber Then
                DeleteOvertime(ClusterCode, PropertyCode, OvertimeDate, DocumentNumber, OriginalEmployeeNumber, UserID, False)
                InsertOvertime(ClusterCode, PropertyCode, PayMonth, OvertimeDate, DocumentNumber, NewEmployeeNumber, OvertimeTypeCode, OvertimeRate, OvertimeHours, Accrued, UserID, False)
            Else
                ' In the same-employee branch the existing entity is overwritten with the new
                ' month, type, rate, hours and compensation method. It is then revalidated and
                ' recalculated against the original employee's payroll.
                SetOvertimeEntityData(Overtime, PayMonth, OvertimeTypeCode, OvertimeRate, OvertimeHours, comp, Nothing, False, False)

                ValidateUpdateOvertime(Overtime, UserID, SystemModules.HR)
                Dim EmployeeMonthlyPayroll = GetST.GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, OriginalEmployeeNumber)
                CalculateOvertimesheet(Overtime, EmployeeMonthlyPayroll, False)
                Dim OTPrst = New OvertimePrst(DataContext)
                OTPrst.Update(Overtime, False)
                ' Unlike insert and delete, this call passes Nothing for the days instead of a
                ' signed amount. It runs whether or not the record is accrued.
                ConvertAccruedOvertime(ClusterCode, PropertyCode, PayMonth, OriginalEmployeeNumber, Nothing, UserID, False)
            End If
            SaveChanges(Commit)
        End Sub
        ''' <summary>
        ''' Removes one overtime record and reverses any accrual it created.
        ''' </summary>
        Public Sub DeleteOvertime(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal UserID As Integer, ByVal Commit As Boolean) Implements IHR.DeleteOvertime
            Dim Overtime = GetOvertime(ClusterCode, PropertyCode, OvertimeDate, DocumentNumber, EmployeeNumber)
            ' PayMonth, days and the accrual flag are read before the delete, because the entity
            ' is gone afterwards.
            Dim PayMonth = Overtime.PayMonth
            Dim Days = Overtime.OTDays
            Dim Accrued = Overtime.CompansationMethodID = 2
            ValidateDeleteOvertime(Overtime, UserID, SystemModules.HR)
            Dim OTPrst = New OvertimePrst(DataContext)
            OTPrst.Delete(Overtime, False)
            ' An accrued record removes its days from the balance, so 0.75 accrued days are passed
            ' as -0.75. A non-accrued record passes 0.
            ConvertAccruedOvertime(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, If(Accrued = False, 0, (-1 * Days)), UserID, False)
            SaveChanges(Commit)
        End Sub
    End Class
End Namespace
