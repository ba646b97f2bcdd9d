Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Persistence.DBContext

' IHR members on overtime and on the days paid after a termination that the project's code calls (PR reaches them through the contract); they follow the Bayan HR's operations of the same names, in Daltedex's types.
Namespace Daltedex.Business.HR
    Partial Public Class HR

#Region "Overtime"

        Public Function GetOvertimeDocuments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date) As List(Of String) Implements IHR.GetOvertimeDocuments
            ' Each document number once for the given date, looking only at records in the pay month.
            Dim Overtimes = GetOvertimesByPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            Dim DocumentNumbers = (From D In Overtimes Where D.OTDate = OvertimeDate Select D.DocumentNumber).Distinct
            Return DocumentNumbers.ToList
        End Function

        Public Function OvertimeDocumentExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OTDate As Date, ByVal DocumentNumber As String) As Boolean Implements IHR.OvertimeDocumentExists
            ' Any employee's record with this date and document number counts.
            Return GetOvertimesByPayrollMonth(ClusterCode, PropertyCode, PayMonth).Any(Function(Overtime) Overtime.OTDate = OTDate AndAlso Overtime.DocumentNumber = DocumentNumber)
        End Function

        Public Function GetOvertimePayRate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal EmployeeNumber As String, ByVal OvertimeRate As Decimal) As Decimal Implements IHR.GetOvertimePayRate
            Dim Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim MonthlyPayroll = GetST().GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            Dim SalaryAmount = GetEmployeeOvertimeSalary(ClusterCode, PropertyCode, EmployeeNumber, PayMonth, MonthlyPayroll)
            Dim OvertimeRateHours = GetOvertimeRateHours(ClusterCode, PropertyCode, EmployeeNumber, OvertimeDate)
            Dim PayrollDays = GetEmployeeOvertimePayrollDays(ClusterCode, PropertyCode, EmployeeNumber, PayMonth)
            Dim S = Employee.Currency.CurrencyDecimals
            Dim Rate As Decimal
            ' The salary is scaled to one hour: daily salaries by the rate hours, hourly ones as they
            ' are, monthly ones by the payroll days times the rate hours.
            Select Case Employee.EmployeeType.PaymentDurationCode
                Case "D"
                    Rate = If(OvertimeRateHours = 0D, 0D, SalaryAmount * OvertimeRate / OvertimeRateHours)
                Case "H"
                    Rate = SalaryAmount * OvertimeRate
                Case Else
                    Rate = If(PayrollDays = 0D OrElse OvertimeRateHours = 0D, 0D, SalaryAmount * OvertimeRate / (PayrollDays * OvertimeRateHours))
            End Select
            Return Math.Round(Rate, S, MidpointRounding.AwayFromZero)
        End Function

        Public Sub CalculateOvertimesheet(ByVal Overtime As Entities.Overtime, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal Commit As Boolean) Implements IHR.CalculateOvertimesheet
            Dim [Property] = GetST().GetProperty(Overtime.ClusterCode, Overtime.PropertyCode)
            Dim OvertimeRateHours = GetOvertimeRateHours(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.EmployeeNumber, Overtime.OTDate)
            Dim SalaryAmount = GetEmployeeOvertimeSalary(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.EmployeeNumber, Overtime.PayMonth, EmployeeMonthlyPayroll)
            ' Zero rate hours give zero days instead of a division error.
            Dim Days = If(OvertimeRateHours = 0D, 0D, Overtime.OTHours / OvertimeRateHours)
            ' Only accrued overtime (method 2) is scaled, and only when the setup asks for it.
            If Overtime.CompansationMethodID = 2 AndAlso [Property].OvertimeSetup IsNot Nothing AndAlso [Property].OvertimeSetup.MultiplyAccrualOvertimeDaysbyOvertimeRate Then Days *= Overtime.OTRate.GetValueOrDefault
            Overtime.OTDays = Math.Round(Days, 2, MidpointRounding.AwayFromZero)
            Overtime.PayRate = GetOvertimePayRate(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.PayMonth, Overtime.OTDate, Overtime.EmployeeNumber, Overtime.OTRate.GetValueOrDefault)
            Overtime.OTAmount = Overtime.PayRate * Overtime.OTHours
            Overtime.OTSalary = SalaryAmount
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' The salary an overtime rate is taken from: the basic salary of the month's payroll (the
        ''' employee's current basic salary when the month has none) plus his allowances of that
        ''' month whose allowance affects the overtime calculation.
        ''' </summary>
        Public Function GetEmployeeOvertimeSalary(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String, EmployeeMonthlyPayroll As MonthlyPayroll) As Decimal Implements IHR.GetEmployeeOvertimeSalary
            Dim Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim Salary As Decimal = If(EmployeeMonthlyPayroll IsNot Nothing AndAlso EmployeeMonthlyPayroll.BasicSalary.HasValue, EmployeeMonthlyPayroll.BasicSalary.Value, Employee.CurrentBasicSalary.GetValueOrDefault)
            Dim Month = GetST().GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            Dim Allowances = Employee.EmployeeAllowances.Where(Function(A) A.Allowance IsNot Nothing AndAlso A.Allowance.AffectsOTCalculation AndAlso
                                                                   (Month Is Nothing OrElse (A.StartDate <= Month.LastDate AndAlso (Not A.EndDate.HasValue OrElse A.EndDate.Value >= Month.FirstDate))))
            Return Salary + Allowances.Sum(Function(A) A.AllowanceAmount)
        End Function

        ''' <summary>
        ''' One employee's row of an overtime document. A fixed record counts as none; with no
        ''' record the row has zero hours and days, compensation method 1, the type "N" on an
        ''' ordinary day or "H" on a scheduled off day or public holiday, and that type's rate.
        ''' Blocked is the employee's block for the pay month. PR fills the pay rate and salary in.
        ''' </summary>
        Public Function GetOvertimeDocumentSheetViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets.Overtime Implements IHR.GetOvertimeDocumentSheetViewByEmployeeNumber
            Dim Overtime = New OvertimePrst(DataContext).GetAll().Where(Function(O) O.ClusterCode = ClusterCode AndAlso O.PropertyCode = PropertyCode AndAlso O.OTDate = OvertimeDate AndAlso
                                                                            O.DocumentNumber = DocumentNumber AndAlso O.EmployeeNumber = EmployeeNumber).SingleOrDefault
            If Overtime IsNot Nothing AndAlso Overtime.Fixed Then Overtime = Nothing
            Dim E = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim OTTypeCode As String = If(Overtime IsNot Nothing, Overtime.OTTypeCode,
                                          If(Not GetTK().EmployeeHasScheduledOffDay(ClusterCode, PropertyCode, EmployeeNumber, OvertimeDate) AndAlso Not GetTK().PublicHolidayExists(ClusterCode, PropertyCode, OvertimeDate), "N", "H"))
            Dim OTRate As Decimal
            If Overtime IsNot Nothing Then
                OTRate = Overtime.OTRate.GetValueOrDefault
            Else
                Dim OvertimeType = GetST().GetProperty(ClusterCode, PropertyCode).OvertimeTypes.FirstOrDefault(Function(T) T.OTTypeCode = OTTypeCode)
                OTRate = If(OvertimeType Is Nothing, 0D, OvertimeType.OTRate)
            End If
            Return New Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets.Overtime With {
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .OTDate = OvertimeDate,
                .DocumentNumber = DocumentNumber,
                .EmployeeNumber = E.EmployeeNumber,
                .EmployeeShortName = E.EmployeeShortName,
                .EmployeeShortNameAlternate = E.EmployeeShortNameAlternate,
                .EmployeeStandardName = E.EmployeeStandardName,
                .EmployeeStandardNameAlternate = E.EmployeeStandardNameAlternate,
                .EmployeeFullName = E.EmployeeFullName,
                .EmployeeFullNameAlternate = E.EmployeeFullNameAlternate,
                .PayMonth = PayMonth,
                .UnitID = E.UnitID.GetValueOrDefault,
                .UnitName = If(E.UnitOccupation Is Nothing, String.Empty, E.UnitOccupation.AdminUnit.UnitName),
                .UnitNameAlternate = If(E.UnitOccupation Is Nothing, String.Empty, E.UnitOccupation.AdminUnit.UnitNameAlternate),
                .OnVacation = E.OnVacation,
                .Blocked = IsEmployeeBlocked(ClusterCode, PropertyCode, EmployeeNumber, PayMonth),
                .EmployeeStateCode = E.EmployeeStateCode,
                .SuspendSalary = False,
                .OTRateHours = GetOvertimeRateHours(ClusterCode, PropertyCode, EmployeeNumber, OvertimeDate),
                .Accrued = Overtime IsNot Nothing AndAlso Overtime.Accrued,
                .OTTypeCode = OTTypeCode,
                .OTRate = OTRate,
                .OTHours = If(Overtime Is Nothing, 0D, Overtime.OTHours),
                .OTDays = If(Overtime Is Nothing, 0D, Overtime.OTDays.GetValueOrDefault),
                .AddedByTK = Overtime IsNot Nothing AndAlso Overtime.AddedByTK,
                .CompensationMethodID = If(Overtime Is Nothing, 1, Overtime.CompansationMethodID)
            }
        End Function

        Private Function GetOvertimesByPayrollMonth(ClusterCode As String, PropertyCode As String, PayMonth As String) As IQueryable(Of Entities.Overtime)
            Return New OvertimePrst(DataContext).GetAll().Where(Function(O) O.ClusterCode = ClusterCode AndAlso O.PropertyCode = PropertyCode AndAlso O.PayMonth = PayMonth)
        End Function

        ''' <summary>
        ''' The overtime rate hours of the shift the employee is scheduled on for the date.
        ''' </summary>
        Private Function GetOvertimeRateHours(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, OvertimeDate As Date) As Decimal
            Dim ScheduledShift As TKShift = GetTK().GetEmployeeScheduledShift(ClusterCode, PropertyCode, EmployeeNumber, OvertimeDate)
            Return ScheduledShift.OTRateHours
        End Function

        ''' <summary>
        ''' The days a month's salary is spread over for overtime: the overtime setup's fixed days
        ''' when set, else the payroll month's payroll days (less the monthly off days in mode "4");
        ''' 0 for a pay month without a payroll month record.
        ''' </summary>
        Private Function GetEmployeeOvertimePayrollDays(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String) As Decimal
            Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim PayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode).FirstOrDefault(Function(p) p.PayMonth = PayMonth)
            Dim [Property] = GetST().GetProperty(ClusterCode, PropertyCode)
            Dim FixedOvertimeDays As Decimal? = If([Property].OvertimeSetup Is Nothing, Nothing, [Property].OvertimeSetup.FixedOvertimeDays)
            If FixedOvertimeDays.HasValue Then Return FixedOvertimeDays.Value
            If PayrollMonth Is Nothing Then Return 0
            If [Property].MainSetup.MonthDaysModeCode = "4" Then Return PayrollMonth.MonthPayrollDays - Employee.OffDaysPerMonth.GetValueOrDefault
            Return PayrollMonth.MonthPayrollDays
        End Function

#End Region

#Region "Future termination calculation"

        ''' <summary>
        ''' An employee terminated by the end of the payroll month whose termination is calculated
        ''' at a later date (after the month's last date).
        ''' </summary>
        Public Function EmployeeHasFutureTerminationCalculation(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth) As Boolean Implements IHR.EmployeeHasFutureTerminationCalculation
            If Not Employee.TerminationDate.HasValue OrElse Employee.TerminationDate.Value > PayrollMonth.LastDate Then Return False
            Dim Termination = Employee.LastCareerTermination
            Return Termination IsNot Nothing AndAlso Termination.TerminationCalculationDate.HasValue AndAlso Termination.TerminationCalculationDate.Value > PayrollMonth.LastDate
        End Function

        ''' <summary>
        ''' The days paid beyond the termination date up to the termination calculation date,
        ''' counted from the day after termination, then in windows of one month from the payroll
        ''' month's end: a whole calendar month counts its payroll days, a part of a month its
        ''' calendar days. In mode "4" off days are left out (GetFutureTerminationEmployeeExtraDaysExcludingOffDays).
        ''' Without a future termination calculation, 0.
        ''' </summary>
        Public Function GetFutureTerminationEmployeeExtraDays(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, MonthDaysModeCode As String) As Integer Implements IHR.GetFutureTerminationEmployeeExtraDays
            If Not EmployeeHasFutureTerminationCalculation(Employee, PayrollMonth) Then Return 0
            If MonthDaysModeCode = "4" Then Return GetFutureTerminationEmployeeExtraDaysExcludingOffDays(Employee, PayrollMonth)
            Dim CalculationDate As Date = Employee.LastCareerTermination.TerminationCalculationDate.Value
            Dim WholeMonthDays As Integer = CInt(PayrollMonth.MonthPayrollDays)

            Dim WindowDays = Function(FromDate As Date, ToDate As Date) As Integer
                                 If FromDate > ToDate Then Return 0
                                 If FromDate.Day = 1 AndAlso FromDate.Month = ToDate.Month AndAlso FromDate.Year = ToDate.Year AndAlso ToDate.Day = Date.DaysInMonth(ToDate.Year, ToDate.Month) Then Return WholeMonthDays
                                 Return CInt(DateDiff(DateInterval.Day, FromDate, ToDate) + 1)
                             End Function

            Dim ExtraDays As Integer = WindowDays(Employee.TerminationDate.Value.AddDays(1), PayrollMonth.LastDate)
            Dim WindowStart As Date = PayrollMonth.LastDate.AddDays(1)
            Do While WindowStart <= CalculationDate
                Dim WindowEnd As Date = WindowStart.AddMonths(1).AddDays(-1)
                If WindowEnd > CalculationDate Then WindowEnd = CalculationDate
                ExtraDays += WindowDays(WindowStart, WindowEnd)
                WindowStart = WindowStart.AddMonths(1)
            Loop
            Return ExtraDays
        End Function

#End Region

    End Class
End Namespace
