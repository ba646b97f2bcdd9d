Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Report.Custom
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.ST

    Partial Public Class ST

#Region "External Interfaces"

        ''' <summary>
        ''' The name of the store set that holds the payroll bank transfers the bank files are made of.
        ''' </summary>
        Public Function GetBankExternalInterface() As String Implements IST.GetBankExternalInterface
            ' Returns a fixed string with no lookup, whatever the cluster or property.
            Return "MonthlyPayrollBankTransfers"
        End Function

        ''' <summary>
        ''' Writes the month's bank transfers of the property to FileName, one line per transfer,
        ''' its fields joined by the interface's delimiter (a comma when it has none). Banks is the
        ''' quoted list of bank codes ('A1','B2'); an empty CurrencyCode or BankBranchCode means no
        ''' filter on it.
        ''' </summary>
        Public Sub CreateBankExternalInterfaceFile(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal FileName As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal Banks As String, ByVal BankBranchCode As String, ByVal ReferenceNumber As String) Implements IST.CreateBankExternalInterfaceFile
            ' The interface row is read only for its delimiter. A missing interface is not an
            ' error; the delimiter falls back to a comma.
            Dim ExternalInterface As ExternalInterface = Records(Of ExternalInterface)().FirstOrDefault(Function(I) I.ClusterCode = ClusterCode AndAlso I.PropertyCode = PropertyCode AndAlso I.InterfaceCode = InterfaceCode)
            ' Example: an ExportDelimiter of ';' gives lines such as R1;1001;…, while a Nothing or
            ' empty ExportDelimiter gives commas.
            Dim Delimiter As String = If(ExternalInterface Is Nothing OrElse String.IsNullOrEmpty(ExternalInterface.ExportDelimiter), ",", ExternalInterface.ExportDelimiter)
            ' Example: Banks "'A1', 'B2'" splits into "'A1'" and " 'B2'", and each piece is
            ' trimmed of spaces, then quotes, giving A1 and B2. A Nothing or empty Banks leaves
            ' the list empty, which switches the bank filter off.
            Dim BankCodes As List(Of String) = If(Banks, "").Split(","c).Select(Function(B) B.Trim.Trim("'"c)).Where(Function(B) B <> "").ToList
            ' Only cluster, property and month are filtered in the query. ToList loads all of the
            ' month's transfers, and the branch, bank and currency filters below run in memory.
            Dim Transfers = Records(Of MonthlyPayrollBankTransfer)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode AndAlso T.PayMonth = PayMonth).ToList
            Dim Lines As New List(Of String)
            ' Transfers are sorted by employee number, then TransferID, so an employee with
            ' several transfers gets consecutive lines in a fixed order.
            For Each T In Transfers.OrderBy(Function(X) X.EmployeeNumber).ThenBy(Function(X) X.TransferID)
                If Not String.IsNullOrEmpty(BankBranchCode) AndAlso T.BankBranchCode <> BankBranchCode Then Continue For
                ' When a bank list is given, a transfer with no BankBranch is dropped, because its
                ' bank code cannot be checked.
                If BankCodes.Count > 0 AndAlso (T.BankBranch Is Nothing OrElse Not BankCodes.Contains(T.BankBranch.BankCode)) Then Continue For
                ' With a currency filter, a transfer with no MonthlyPayroll is skipped. The
                ' currency compared is the payroll's, not the transfer's.
                If Not String.IsNullOrEmpty(CurrencyCode) AndAlso (T.MonthlyPayroll Is Nothing OrElse T.MonthlyPayroll.CurrencyCode <> CurrencyCode) Then Continue For
                ' The field order is fixed: reference, employee number, beneficiary, branch,
                ' account, IBAN, SWIFT, amount. The same ReferenceNumber leads every line. The
                ' amount is written in the invariant culture, so it always uses a '.' decimal
                ' point (for example 1250.5) whatever the server locale.
                Lines.Add(String.Join(Delimiter, {ReferenceNumber, T.EmployeeNumber, T.BeneficiaryName, T.BankBranchCode, T.BankAccountNumber, T.IBAN, T.SwiftCode,
                                                  Convert.ToString(T.TransferAmount, Globalization.CultureInfo.InvariantCulture)}))
            Next
            ' WriteAllLines creates or overwrites FileName. When no transfer passes the filters,
            ' an empty file is still written.
            IO.File.WriteAllLines(FileName, Lines)
        End Sub

#End Region

#Region "Payroll Sheet"

#Region "Labor Sheet"

        Public Function GetMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayrollLaborSheet) Implements IST.GetMonthlyPayrollLaborSheet
            ' Returns a deferred query of the month's labor sheets.
            ' GetMonthlyPayrollLaborSheetByEmployeeNumber narrows it to one employee.
            Return Records(Of MonthlyPayrollLaborSheet)().Where(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode AndAlso S.PayMonth = PayMonth)
        End Function

        Public Function GetMonthlyPayrollLaborSheetByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As MonthlyPayrollLaborSheet Implements IST.GetMonthlyPayrollLaborSheetByEmployeeNumber
            ' Nothing when the employee has no sheet for the month. UpdateMonthlyPayrollLaborSheet
            ' relies on this to detect a missing row.
            Return GetMonthlyPayrollLaborSheet(ClusterCode, PropertyCode, PayMonth).FirstOrDefault(Function(S) S.EmployeeNumber = EmployeeNumber)
        End Function

        ''' <summary>
        ''' Regular and off hours are both paid at the hourly rate.
        ''' </summary>
        Public Function GetActualRegularPayForLaborSheet(ByVal RegularHours As Decimal, ByVal OffHours As Decimal, ByVal HourlyRate As Decimal) As Decimal Implements IST.GetActualRegularPayForLaborSheet
            ' Example: 160 regular and 8 off hours at a rate of 12.5 give 168 × 12.5 = 2100. Extra
            ' hours are not part of this figure.
            Return (RegularHours + OffHours) * HourlyRate
        End Function

        Public Sub InsertMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal HourlyRate As Decimal, ByVal RegularHours As Decimal, ByVal OffHours As Decimal, ByVal RegularPay As Decimal, ByVal ExtraHoursRate As Decimal, ByVal ExtraHours As Decimal, ByVal ExtraPay As Decimal, ByVal TotalPay As Decimal, ByVal Commit As Boolean) Implements IST.InsertMonthlyPayrollLaborSheet
            ' The four key fields are set here and the pay figures in FillLaborSheet. The update
            ' path shares FillLaborSheet, so both paths write the same columns.
            Dim Sheet As New MonthlyPayrollLaborSheet With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = EmployeeNumber}
            ' The figures are stored exactly as passed. Nothing recomputes RegularPay or TotalPay
            ' from the hours and rates.
            FillLaborSheet(Sheet, HourlyRate, RegularHours, OffHours, RegularPay, ExtraHoursRate, ExtraHours, ExtraPay, TotalPay)
            Dim Prst As New MonthlyPayrollLaborSheetPrst(DataContext)
            ' Insertion goes through the persistence class built on the shared DataContext, and
            ' Commit is handed to it unchanged.
            Prst.Insert(Sheet, Commit)
        End Sub

        Public Sub UpdateMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal HourlyRate As Decimal, ByVal RegularHours As Decimal, ByVal OffHours As Decimal, ByVal RegularPay As Decimal, ByVal ExtraHoursRate As Decimal, ByVal ExtraHours As Decimal, ByVal ExtraPay As Decimal, ByVal TotalPay As Decimal, ByVal Commit As Boolean) Implements IST.UpdateMonthlyPayrollLaborSheet
            Dim Sheet As MonthlyPayrollLaborSheet = GetMonthlyPayrollLaborSheetByEmployeeNumber(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            ' Updating a sheet that does not exist throws instead of inserting a new one.
            If Sheet Is Nothing Then Throw New ApplicationException("Entity doesn't exist in the repository")
            FillLaborSheet(Sheet, HourlyRate, RegularHours, OffHours, RegularPay, ExtraHoursRate, ExtraHours, ExtraPay, TotalPay)
            Dim Prst As New MonthlyPayrollLaborSheetPrst(DataContext)
            ' The loaded sheet, now holding the new figures, is handed to the persistence class's
            ' Update together with Commit.
            Prst.Update(Sheet, Commit)
        End Sub

        Private Shared Sub FillLaborSheet(ByVal Sheet As MonthlyPayrollLaborSheet, ByVal HourlyRate As Decimal, ByVal RegularHours As Decimal, ByVal OffHours As Decimal, ByVal RegularPay As Decimal, ByVal ExtraHoursRate As Decimal, ByVal ExtraHours As Decimal, ByVal ExtraPay As Decimal, ByVal TotalPay As Decimal)
            ' Every pay figure is overwritten, including those the caller may not mean to change,
            ' so callers must pass the full set. ExtraHoursRate goes into the XHRate column.
            Sheet.HourlyRate = HourlyRate
            Sheet.RegularHours = RegularHours
            Sheet.OffHours = OffHours
            Sheet.RegularPay = RegularPay
            Sheet.XHRate = ExtraHoursRate
            Sheet.ExtraHours = ExtraHours
            Sheet.ExtraPay = ExtraPay
            Sheet.TotalPay = TotalPay
        End Sub

#End Region

#Region "Casual Sheet"

        Public Function GetMonthlyPayrollCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayrollCasualSheet) Implements IST.GetMonthlyPayrollCasualSheet
            ' Same shape as the labor sheet query, over casual sheets.
            Return Records(Of MonthlyPayrollCasualSheet)().Where(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode AndAlso S.PayMonth = PayMonth)
        End Function

        Public Function GetMonthlyPayrollCasualSheetByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As MonthlyPayrollCasualSheet Implements IST.GetMonthlyPayrollCasualSheetByEmployeeNumber
            ' Nothing when the employee has no casual sheet for the month, which
            ' UpdateMonthlyPayrollCasualSheet turns into an exception.
            Return GetMonthlyPayrollCasualSheet(ClusterCode, PropertyCode, PayMonth).FirstOrDefault(Function(S) S.EmployeeNumber = EmployeeNumber)
        End Function

        ''' <summary>
        ''' One off day is earned per RegularDaysPerOffDay regular days of the payroll setup: whole
        ''' off days only, or the fraction too when the attendance setup uses partial casual off days.
        ''' No setup, or a setting of zero, earns none.
        ''' </summary>
        Public Function GetCasualOffDays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal RegularDays As Decimal) As Decimal Implements IST.GetCasualOffDays
            ' Example: 26 regular days with RegularDaysPerOffDay 6 give 4.333…. With partial off
            ' days that fraction is returned; otherwise Math.Floor gives 4.
            Dim PayrollSetup As PayrollSetup = GetPayrollSetup(ClusterCode, PropertyCode)
            ' Checked before dividing, so a zero or negative setting returns 0 instead of raising
            ' a divide-by-zero.
            If PayrollSetup Is Nothing OrElse PayrollSetup.RegularDaysPerOffDay <= 0 Then Return 0
            Dim OffDays As Decimal = RegularDays / PayrollSetup.RegularDaysPerOffDay
            ' The attendance setup is read only to choose between the fraction and whole days.
            ' Without one, whole days apply.
            Dim AttendanceSetup As AttendanceSetup = GetAttendanceSetup(ClusterCode, PropertyCode)
            If AttendanceSetup IsNot Nothing AndAlso AttendanceSetup.UsePartialCasualOffdaysComputation Then Return OffDays
            Return Math.Floor(OffDays)
        End Function

        ''' <summary>
        ''' Regular and off days are both paid at the daily rate.
        ''' </summary>
        Public Function GetActualMonthlyBasisSalaryForCasualSheet(ByVal RegularDays As Decimal, ByVal OffDays As Decimal, ByVal DailyRate As Decimal) As Decimal Implements IST.GetActualMonthlyBasisSalaryForCasualSheet
            ' Example: 26 regular and 4 off days at a daily rate of 50 give 30 × 50 = 1500.
            Return (RegularDays + OffDays) * DailyRate
        End Function

        Public Sub InsertMonthlyPayrollCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal DailyRate As Decimal, ByVal RegularDays As Decimal, ByVal OffDays As Decimal, ByVal MonthlyBasicSalary As Decimal, ByVal ServiceChargeDailyRate As Decimal, ByVal ServiceChargeAmount As Decimal, ByVal Commit As Boolean) Implements IST.InsertMonthlyPayrollCasualSheet
            Dim Sheet As New MonthlyPayrollCasualSheet With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = EmployeeNumber}
            FillCasualSheet(Sheet, DailyRate, RegularDays, OffDays, MonthlyBasicSalary, ServiceChargeDailyRate, ServiceChargeAmount)
            ' Unlike the labor sheet, the casual sheet is added straight to the DataContext set
            ' rather than through a persistence class.
            DataContext.Set(Of MonthlyPayrollCasualSheet)().Add(Sheet)
            ' SaveChanges runs only when Commit is True. Otherwise the new row stays pending until
            ' the context is saved, so several inserts can be saved together.
            If Commit Then DataContext.SaveChanges()
        End Sub

        Public Sub UpdateMonthlyPayrollCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal DailyRate As Decimal, ByVal RegularDays As Decimal, ByVal OffDays As Decimal, ByVal MonthlyBasicSalary As Decimal, ByVal ServiceChargeDailyRate As Decimal, ByVal ServiceChargeAmount As Decimal, ByVal Commit As Boolean) Implements IST.UpdateMonthlyPayrollCasualSheet
            Dim Sheet As MonthlyPayrollCasualSheet = GetMonthlyPayrollCasualSheetByEmployeeNumber(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            ' Updating a missing casual sheet throws instead of inserting one.
            If Sheet Is Nothing Then Throw New ApplicationException("Entity doesn't exist in the repository")
            FillCasualSheet(Sheet, DailyRate, RegularDays, OffDays, MonthlyBasicSalary, ServiceChargeDailyRate, ServiceChargeAmount)
            ' No Add or Update call is made. The values set by FillCasualSheet are saved by
            ' SaveChanges when Commit is True.
            If Commit Then DataContext.SaveChanges()
        End Sub

        ''' <summary>
        ''' The monthly basic salary is the sheet's total pay.
        ''' </summary>
        Private Shared Sub FillCasualSheet(ByVal Sheet As MonthlyPayrollCasualSheet, ByVal DailyRate As Decimal, ByVal RegularDays As Decimal, ByVal OffDays As Decimal, ByVal MonthlyBasicSalary As Decimal, ByVal ServiceChargeDailyRate As Decimal, ByVal ServiceChargeAmount As Decimal)
            ' Overwrites all six figures. The service charge values go into the SCDailyRate and
            ' SCAmount columns.
            Sheet.DailyRate = DailyRate
            Sheet.RegularDays = RegularDays
            Sheet.OffDays = OffDays
            Sheet.TotalPay = MonthlyBasicSalary
            Sheet.SCDailyRate = ServiceChargeDailyRate
            Sheet.SCAmount = ServiceChargeAmount
        End Sub

#End Region

#End Region

#Region "Monthly Payroll"

        ''' <summary>
        ''' PayMonth is "MM/yyyy". FirstDate and LastDate are the calendar month; StartDate and EndDate
        ''' the attendance period, which with a cut-off day C runs from the day after C of the month
        ''' before to day C of this month (with no cut-off, 0, it is the calendar month).
        ''' </summary>
        Public Sub GetCalculatedMonthDates(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByRef FirstDate As Date, ByRef LastDate As Date, ByRef StartDate As Date, ByRef EndDate As Date, ByVal MonthCutOffDay As Integer, ByVal AutoAdjustVacationDaysAccordingToCalendarDays As Boolean) Implements IST.GetCalculatedMonthDates
            ' PayMonth must be exactly "MM/yyyy": characters 0–1 give the month and 3–6 the year.
            ' A shorter or non-numeric string makes Substring or CInt throw. Example: "03/2024"
            ' gives month 3 and year 2024.
            Dim Month As Integer = CInt(PayMonth.Substring(0, 2))
            Dim Year As Integer = CInt(PayMonth.Substring(3, 4))
            FirstDate = New Date(Year, Month, 1)
            ' First day of the next month minus one day gives the month's last day, for example 29
            ' Feb for "02/2024".
            LastDate = FirstDate.AddMonths(1).AddDays(-1)
            ' A cut-off that is zero, negative, or on or past the month's last day (for example 30
            ' for April) leaves the attendance period equal to the calendar month.
            If MonthCutOffDay <= 0 OrElse MonthCutOffDay >= LastDate.Day Then
                StartDate = FirstDate
                EndDate = LastDate
            Else
                Dim PreviousMonth As Date = FirstDate.AddMonths(-1)
                ' Example: "03/2024" with cut-off 25 uses Feb 2024, day 25, plus one, so StartDate
                ' is 26 Feb. Math.Min keeps the day valid when the previous month is shorter: with
                ' cut-off 30, day 30 of Feb 2024 becomes 29 Feb, and StartDate is 1 Mar.
                StartDate = New Date(PreviousMonth.Year, PreviousMonth.Month, Math.Min(MonthCutOffDay, Date.DaysInMonth(PreviousMonth.Year, PreviousMonth.Month))).AddDays(1)
                ' EndDate needs no clamp, because this branch runs only when the cut-off is below
                ' this month's last day. Example: 25 Mar 2024.
                EndDate = New Date(Year, Month, MonthCutOffDay)
            End If
        End Sub

        ''' <summary>
        ''' The payroll month (not stored) whose attendance period holds TargetDate, built from the
        ''' property's main setup.
        ''' </summary>
        Public Function GetFakePayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TargetDate As Date) As PayrollMonth Implements IST.GetFakePayrollMonth
            Dim Setup As MainSetup = GetMainSetup(ClusterCode, PropertyCode)
            ' Without a main setup the cut-off is 0, so the payroll month is simply TargetDate's
            ' calendar month.
            Dim CutOffDay As Integer = If(Setup Is Nothing, 0, Setup.MonthCutOffDay)
            Dim MonthDate As Date = New Date(TargetDate.Year, TargetDate.Month, 1)
            ' Example: with cut-off 25, TargetDate 27 Mar 2024 is past the cut-off, so MonthDate
            ' moves to 1 Apr and PayMonth becomes "04/2024". TargetDate 20 Mar stays "03/2024".
            If CutOffDay > 0 AndAlso CutOffDay < Date.DaysInMonth(TargetDate.Year, TargetDate.Month) AndAlso TargetDate.Day > CutOffDay Then MonthDate = MonthDate.AddMonths(1)
            ' Formatted with the invariant culture, so the string matches the "MM/yyyy" layout
            ' that GetCalculatedMonthDates parses.
            Dim Month As New PayrollMonth With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = MonthDate.ToString("MM/yyyy", Globalization.CultureInfo.InvariantCulture)}
            Dim FirstDate, LastDate, StartDate, EndDate As Date
            ' The auto-adjust flag is passed as False when there is no setup.
            GetCalculatedMonthDates(ClusterCode, PropertyCode, Month.PayMonth, FirstDate, LastDate, StartDate, EndDate, CutOffDay, Setup IsNot Nothing AndAlso Setup.AutoAdjustVacationDaysAccordingtoCalendarDays)
            Month.FirstDate = FirstDate
            Month.LastDate = LastDate
            Month.StartDate = StartDate
            Month.EndDate = EndDate
            ' DateDiff counts day boundaries, so adding 1 makes both ends inclusive. Example: 26
            ' Mar–25 Apr 2024 gives 30 + 1 = 31 vacation days, and April's calendar days are 29 +
            ' 1 = 30.
            Month.MonthVacationDays = DateDiff(DateInterval.Day, StartDate, EndDate) + 1
            Month.MonthCalendarDays = DateDiff(DateInterval.Day, FirstDate, LastDate) + 1
            ' The same day counts as the payroll's own month preparation, by the setup's month days mode.
            Select Case If(Setup Is Nothing, "", Setup.MonthDaysModeCode)
                ' Mode 1 uses the calendar days (30 for April), modes 2 and 4 a flat 30, and mode
                ' 3 the yearly average 365 / 12 = 30.4166…, rounded to 30.42. Any other code, or
                ' no setup, leaves MonthPayrollDays unset.
                Case "1" : Month.MonthPayrollDays = DateDiff(DateInterval.Day, FirstDate, LastDate) + 1
                Case "2", "4" : Month.MonthPayrollDays = 30
                Case "3" : Month.MonthPayrollDays = Math.Round(365 / 12, 2, MidpointRounding.AwayFromZero)
            End Select
            Return Month
        End Function

        Private Function GetPayrollMonths(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PayrollMonth)
            ' Shared base query for the month lookups below, each of which adds its own filter and
            ' order.
            Return Records(Of PayrollMonth)().Where(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' The earliest unposted month by FirstDate; Nothing once every month is posted.
        ''' </summary>
        Public Function GetCurrentPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollMonth Implements IST.GetCurrentPayrollMonth
            ' Ordered by FirstDate rather than by the "MM/yyyy" string, which does not sort by
            ' year first: "12/2023" would sort after "01/2024".
            Return GetPayrollMonths(ClusterCode, PropertyCode).Where(Function(M) Not M.Posted).OrderBy(Function(M) M.FirstDate).FirstOrDefault
        End Function

        Public Function GetFirstPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollMonth Implements IST.GetFirstPayrollMonth
            ' Returns the earliest stored month, posted or not. Nothing when the property has no
            ' months.
            Return GetPayrollMonths(ClusterCode, PropertyCode).OrderBy(Function(M) M.FirstDate).FirstOrDefault
        End Function

        Public Function GetPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As PayrollMonth Implements IST.GetPayrollMonth
            ' PayMonth must match the stored string exactly, for example "03/2024" and not
            ' "3/2024".
            Return GetPayrollMonths(ClusterCode, PropertyCode).FirstOrDefault(Function(M) M.PayMonth = PayMonth)
        End Function

        ''' <summary>
        ''' The stored month just before the one that starts on PayMonthFirstDate; Nothing when there is none.
        ''' </summary>
        Public Function GetPreviousPayrollMonthByFirstDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonthFirstDate As Date) As PayrollMonth Implements IST.GetPreviousPayrollMonthByFirstDate
            ' Takes months with a strictly earlier FirstDate, latest first. When stored months
            ' have a gap, the latest earlier one is returned rather than Nothing.
            Return GetPayrollMonths(ClusterCode, PropertyCode).Where(Function(M) M.FirstDate < PayMonthFirstDate).OrderByDescending(Function(M) M.FirstDate).FirstOrDefault
        End Function

        ''' <summary>
        ''' The latest posted month by FirstDate; Nothing when no month is posted yet.
        ''' </summary>
        Public Function GetLastClosedPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollMonth Implements IST.GetLastClosedPayrollMonth
            ' Mirror of GetCurrentPayrollMonth: posted months only, sorted by FirstDate
            ' descending.
            Return GetPayrollMonths(ClusterCode, PropertyCode).Where(Function(M) M.Posted).OrderByDescending(Function(M) M.FirstDate).FirstOrDefault
        End Function

        ''' <summary>
        ''' The rate stored for the month, else the property currency's own rate, else 1 (the
        ''' property's master currency, or one it does not know).
        ''' </summary>
        Public Function GetExchangeRateByMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String) As Double Implements IST.GetExchangeRateByMonth
            ' Lookup order: the monthly rate row for the exact PayMonth, then the property
            ' currency's standing rate, then 1. Example: with no April row and a property rate of
            ' 3.75, the result is 3.75.
            Dim MonthlyRate As MonthlyExchangeRate = Records(Of MonthlyExchangeRate)().FirstOrDefault(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode AndAlso R.PayMonth = PayMonth AndAlso R.CurrencyCode = CurrencyCode)
            If MonthlyRate IsNot Nothing Then Return MonthlyRate.ExchangeRate
            Dim PropertyCurrency As PropertyCurrency = GetPropertyCurrency(ClusterCode, PropertyCode, CurrencyCode)
            If PropertyCurrency IsNot Nothing Then Return PropertyCurrency.ExchangeRate
            Return 1
        End Function

        Public Function GetMonthlyPayrolls(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayroll) Implements IST.GetMonthlyPayrolls
            ' Reads through MonthlyPayrollPrst.GetAll on the shared DataContext instead of
            ' Records. The filter joins that query, and nothing runs until it is enumerated.
            Return New MonthlyPayrollPrst(DataContext).GetAll().Where(Function(P) P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode AndAlso P.PayMonth = PayMonth)
        End Function

        ''' <summary>
        ''' Nothing when the employee has no payroll for the month.
        ''' </summary>
        Public Function GetEmployeeMonthlyPayroll(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As MonthlyPayroll Implements IST.GetEmployeeMonthlyPayroll
            ' SingleOrDefault throws if the employee has more than one payroll row for the month,
            ' rather than picking one.
            Return GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth).Where(Function(P) P.EmployeeNumber = EmployeeNumber).SingleOrDefault()
        End Function

        ''' <summary>
        ''' The rule of PR: True when one of the employee's payrolls belongs to a month whose setup has a closed month name.
        ''' </summary>
        Public Function EmployeeHasMonthlyPayrollInClosedMonth(ByVal Employee As Employee) As Boolean Implements IST.EmployeeHasMonthlyPayrollInClosedMonth
            ' Delegates to a new PR instance sharing this DataContext. No check is made here.
            Return New PR.PR(DataContext).EmployeeHasMonthlyPayrollInClosedMonth(Employee)
        End Function

        ''' <summary>
        ''' The share of OriginalAmount that EntitledDays earn. By working days it is the amount per
        ''' payroll day times the entitled days; by absent days the amount less the payroll days of the
        ''' calendar days not entitled, never below zero. With no payroll days the whole amount is due.
        ''' </summary>
        Public Function GetCalculatedAmount(ByVal PayrollCalculationMode As Constants.PayrollCalculationModes, ByVal EntitledDays As Decimal, ByVal OriginalAmount As Decimal, ByVal MonthCalendarDays As Integer, ByVal MonthPayrollDays As Decimal, ByVal ApplyRounding As Boolean, ByVal RoundingDecimals As Integer) As Decimal Implements IST.GetCalculatedAmount
            Dim Amount As Decimal
            ' Checked first, so the divisions below never divide by zero.
            If MonthPayrollDays = 0 Then
                Amount = OriginalAmount
            ElseIf PayrollCalculationMode = Constants.PayrollCalculationModes.AbsentDays Then
                ' Counts the calendar days not covered by EntitledDays. Math.Max stops entitled
                ' days above the calendar count from adding pay.
                Dim AbsentDays As Decimal = Math.Max(0D, MonthCalendarDays - EntitledDays)
                ' Example: 3000 with 30 payroll days, 31 calendar days and 28 entitled days: 3
                ' absent days cost 100 each, giving 2700. Math.Max keeps the result at zero or
                ' above.
                Amount = Math.Max(0D, OriginalAmount - OriginalAmount / MonthPayrollDays * AbsentDays)
            Else
                ' Example: the same figures by working days give 3000 / 30 × 28 = 2800.
                Amount = OriginalAmount / MonthPayrollDays * EntitledDays
            End If
            ' Rounding, when asked for, is applied once to the final amount with halves away from
            ' zero, so 2833.335 at 2 decimals gives 2833.34.
            If ApplyRounding Then Amount = Math.Round(Amount, RoundingDecimals, MidpointRounding.AwayFromZero)
            Return Amount
        End Function

#End Region

#Region "Employees"

        ''' <summary>
        ''' With IncludeArchived False, archived employees are left out.
        ''' </summary>
        Public Function GetEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal IncludeArchived As Boolean) As IQueryable(Of Employee) Implements IST.GetEmployees
            ' IncludeArchived is a captured parameter inside the query, so with True the archive
            ' test passes for every row.
            Return Records(Of Employee)().Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso (IncludeArchived OrElse Not E.Archived))
        End Function

        Public Function GetEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Employee Implements IST.GetEmployee
            ' SingleOrDefault throws when the key matches more than one employee, and gives
            ' Nothing when none matches.
            Return Records(Of Employee)().Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.EmployeeNumber = EmployeeNumber).SingleOrDefault
        End Function

        ''' <summary>
        ''' Employees whose payroll of the current payroll month is already calculated, so their
        ''' data for the month is frozen. No current month means no blocked employees.
        ''' </summary>
        Public Function GetBlockedEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Employee) Implements IST.GetBlockedEmployees
            Dim CurrentMonth As PayrollMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            ' Where(False) gives an empty query of the same IQueryable type, so callers can still
            ' compose on it.
            If CurrentMonth Is Nothing Then Return GetEmployees(ClusterCode, PropertyCode, True).Where(Function(E) False)
            Dim PayMonth As String = CurrentMonth.PayMonth
            ' Holds a query of employee numbers, not a list. It is used inside Contains below, so
            ' it stays part of the same query until enumeration.
            Dim BlockedNumbers = GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth).Where(Function(P) P.Calculated = True).Select(Function(P) P.EmployeeNumber)
            ' Archived employees are included, so an archived employee with a calculated payroll
            ' still counts as blocked.
            Return GetEmployees(ClusterCode, PropertyCode, True).Where(Function(E) BlockedNumbers.Contains(E.EmployeeNumber))
        End Function

        Public Function EmployeeIsBlocked(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Boolean Implements IST.EmployeeIsBlocked
            ' Checks only the current payroll month. The overload below checks a month the caller
            ' names.
            Return GetBlockedEmployees(ClusterCode, PropertyCode).Any(Function(E) E.EmployeeNumber = EmployeeNumber)
        End Function

        ''' <summary>
        ''' Whether the employee's payroll of the given month is already calculated.
        ''' </summary>
        Public Function EmployeeIsBlocked(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String) As Boolean Implements IST.EmployeeIsBlocked
            ' Needs no current month because it checks the named month directly. It is False when
            ' the employee has no payroll there.
            Return GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth).Any(Function(P) P.EmployeeNumber = EmployeeNumber AndAlso P.Calculated = True)
        End Function

        ''' <summary>
        ''' The employee's names in their three lengths: short (first and last), standard (first,
        ''' second and last) and full (all four), in both languages.
        ''' </summary>
        Public Function CreateEmployeeBasicView(ByVal Employee As Employee) As Views.HR.EmployeeProfile.BasicDetails Implements IST.CreateEmployeeBasicView
            ' JoinNames drops missing parts, so an employee with no second name gets the same
            ' short and standard name.
            Return New Views.HR.EmployeeProfile.BasicDetails With {
                .ClusterCode = Employee.ClusterCode,
                .PropertyCode = Employee.PropertyCode,
                .EmployeeNumber = Employee.EmployeeNumber,
                .EmployeeShortName = JoinNames(Employee.EmployeeName1, Employee.EmployeeName4),
                .EmployeeStandardName = JoinNames(Employee.EmployeeName1, Employee.EmployeeName2, Employee.EmployeeName4),
                .EmployeeFullName = JoinNames(Employee.EmployeeName1, Employee.EmployeeName2, Employee.EmployeeName3, Employee.EmployeeName4),
                .EmployeeShortNameAlternate = JoinNames(Employee.EmployeeName1Alternate, Employee.EmployeeName4Alternate),
                .EmployeeStandardNameAlternate = JoinNames(Employee.EmployeeName1Alternate, Employee.EmployeeName2Alternate, Employee.EmployeeName4Alternate),
                .EmployeeFullNameAlternate = JoinNames(Employee.EmployeeName1Alternate, Employee.EmployeeName2Alternate, Employee.EmployeeName3Alternate, Employee.EmployeeName4Alternate)}
        End Function

        Private Shared Function JoinNames(ParamArray Names() As String) As String
            ' Blank or Nothing parts are left out and the rest are trimmed, so no double spaces
            ' appear. Example: " First ", Nothing, "Last" gives "First Last".
            Return String.Join(" ", Names.Where(Function(N) Not String.IsNullOrWhiteSpace(N)).Select(Function(N) N.Trim))
        End Function

        ''' <summary>
        ''' The employee's names with the unit, occupation, employee type and grade and their names.
        ''' </summary>
        Public Function CreateEmployeeSummarizedMainDetailsView(ByVal Employee As Employee) As Views.HR.EmployeeProfile.SummarizedMainDetails Implements IST.CreateEmployeeSummarizedMainDetailsView
            ' The codes are copied even when their lookups below find nothing, so the view can
            ' carry a code with empty names.
            Dim View As New Views.HR.EmployeeProfile.SummarizedMainDetails With {
                .EmployeeBasicDetails = CreateEmployeeBasicView(Employee),
                .StartDate = Employee.StartDate,
                .TerminationDate = Employee.TerminationDate,
                .OccupationCode = Employee.OccupationCode,
                .EmployeeTypeCode = Employee.EmployeeTypeCode,
                .GradeCode = Employee.GradeCode}
            ' UnitID is set whenever the employee has one, but the unit names only when the unit
            ' is found.
            If Employee.UnitID.HasValue Then
                Dim Unit As AdminUnit = GetAdminUnit(Employee.ClusterCode, Employee.PropertyCode, Employee.UnitID.Value)
                View.UnitID = Employee.UnitID.Value
                If Unit IsNot Nothing Then
                    View.UnitName = Unit.UnitName
                    View.UnitNameAlternate = Unit.UnitNameAlternate
                End If
            End If
            Dim Occupation As Occupation = GetOccupation(Employee.ClusterCode, Employee.PropertyCode, Employee.OccupationCode)
            ' A missing occupation leaves both names unset rather than failing. The type and grade
            ' below follow the same rule.
            If Occupation IsNot Nothing Then
                View.OccupationName = Occupation.OccupationName
                View.OccupationNameAlternate = Occupation.OccupationNameAlternate
            End If
            Dim EmployeeType As EmployeeType = GetEmployeeType(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeTypeCode)
            If EmployeeType IsNot Nothing Then
                View.EmployeeTypeName = EmployeeType.EmployeeTypeName
                View.EmployeeTypeNameAlternate = EmployeeType.EmployeeTypeNameAlternate
            End If
            Dim Grade As Grade = GetGrade(Employee.ClusterCode, Employee.PropertyCode, Employee.GradeCode)
            If Grade IsNot Nothing Then
                View.GradeName = Grade.GradeName
                View.GradeNameAlternate = Grade.GradeNameAlternate
            End If
            Return View
        End Function

        ''' <summary>
        ''' With IncludeArchived False, archived employees are left out.
        ''' </summary>
        Public Function GetEmployeesByClusterCode(ByVal ClusterCode As String, ByVal IncludeArchived As Boolean) As IQueryable(Of Employee) Implements IST.GetEmployeesByClusterCode
            ' Queries across every property of the cluster, with the same archive rule as
            ' GetEmployees.
            Return Records(Of Employee)().Where(Function(E) E.ClusterCode = ClusterCode AndAlso (IncludeArchived OrElse Not E.Archived))
        End Function

        ''' <summary>
        ''' The employees of PropertyCode whose employee type the login employee is authorized for
        ''' on that property.
        ''' </summary>
        Public Function GetEmployeesByLoginEmployeeNumber(ByVal ClusterCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal PropertyCode As String, ByVal IncludeArchived As Boolean) As IQueryable(Of Employee) Implements IST.GetEmployeesByLoginEmployeeNumber
            ' A query of the type codes granted to the login employee for PropertyCode. It is used
            ' inside Contains, so it does not run on its own.
            Dim AuthorizedTypes = Records(Of EmployeeEmployeeType)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.EmployeePropertyCode = LoginEmployeePropertyCode AndAlso T.EmployeeNumber = LoginEmployeeNumber AndAlso T.EmployeeTypePropertyCode = PropertyCode).Select(Function(T) T.EmployeeTypeCode)
            ' Employees whose type has no authorization row are left out, so a login employee with
            ' no rows sees no employees.
            Return GetEmployees(ClusterCode, PropertyCode, IncludeArchived).Where(Function(E) AuthorizedTypes.Contains(E.EmployeeTypeCode))
        End Function

        ''' <summary>
        ''' True when the vacation runs over a payroll month's cut-off, that is its first and last
        ''' days fall in different payroll months, so it must be split.
        ''' </summary>
        Public Function VacationViolatesCutOffPeriod(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationStartDate As Date, ByVal VacationEndDate As Date) As Boolean Implements IST.VacationViolatesCutOffPeriod
            ' Each date is mapped to its payroll month through GetFakePayrollMonth. Example: with
            ' cut-off 25, a vacation from 20 to 28 Mar 2024 gives "03/2024" and "04/2024", so the
            ' result is True; 26 Mar to 10 Apr stays in "04/2024" and gives False.
            Return GetFakePayrollMonth(ClusterCode, PropertyCode, VacationStartDate).PayMonth <> GetFakePayrollMonth(ClusterCode, PropertyCode, VacationEndDate).PayMonth
        End Function

#End Region

#Region "Communication"

        ''' <summary>
        ''' The reminder days from NotificationStartDate every NotificationRemainderInterval days up to
        ''' TargetDate. Without a target date or a positive interval only the start date is given.
        ''' </summary>
        Public Function GetEmployeeNotificationRemainderDates(ByVal NotificationStartDate As Date, ByVal TargetDate As Date?, ByVal NotificationRemainderInterval As Integer?) As List(Of Date) Implements IST.GetEmployeeNotificationRemainderDates
            ' The start date, with its time of day dropped, is always the first entry.
            Dim Dates As New List(Of Date) From {NotificationStartDate.Date}
            If Not TargetDate.HasValue OrElse Not NotificationRemainderInterval.HasValue OrElse NotificationRemainderInterval.Value <= 0 Then Return Dates
            ' Example: start 1 Jan, interval 10, target 25 Jan gives 1, 11 and 21 Jan. A target
            ' before 11 Jan gives 1 Jan only, and a target that falls on a step is included.
            Dim NextDate As Date = NotificationStartDate.Date.AddDays(NotificationRemainderInterval.Value)
            While NextDate <= TargetDate.Value.Date
                Dates.Add(NextDate)
                NextDate = NextDate.AddDays(NotificationRemainderInterval.Value)
            End While
            Return Dates
        End Function

#End Region

#Region "Custom Report"

        ''' <summary>
        ''' The cluster's custom report with this index as its view; Nothing when there is none.
        ''' </summary>
        Public Function GetCustomReportViewByReportIndex(ByVal ClusterCode As String, ByVal ReportIndex As Integer) As Views.Setup.Report.Custom.Report Implements IST.GetCustomReportViewByReportIndex
            ' Both report lookups share CreateCustomReportView, which turns a missing report into
            ' Nothing.
            Return CreateCustomReportView(Records(Of CustomReport)().FirstOrDefault(Function(X) X.ClusterCode = ClusterCode AndAlso X.ReportIndex = ReportIndex))
        End Function

        ''' <summary>
        ''' The cluster's custom report with this identifier as its view; Nothing when there is none.
        ''' </summary>
        Public Function GetCustomReportView(ByVal ClusterCode As String, ByVal ReportID As Integer) As Views.Setup.Report.Custom.Report Implements IST.GetCustomReportView
            Return CreateCustomReportView(Records(Of CustomReport)().FirstOrDefault(Function(X) X.ClusterCode = ClusterCode AndAlso X.ReportID = ReportID))
        End Function

        Private Shared Function CreateCustomReportView(R As CustomReport) As Views.Setup.Report.Custom.Report
            If R Is Nothing Then Return Nothing
            ' HasComputedFields reads the report's CustomReportComputedFields collection, only
            ' after the Nothing test has passed.
            Return New Views.Setup.Report.Custom.Report With {.ClusterCode = R.ClusterCode, .ReportID = R.ReportID, .ReportName = R.ReportName, .ReportMRT = R.ReportMRT,
                                                              .ReportIndex = R.ReportIndex, .TemplateReportIndex = R.TemplateReportIndex,
                                                              .HasComputedFields = R.CustomReportComputedFields.Any}
        End Function

        ''' <summary>
        ''' The report's computed fields in their position order.
        ''' </summary>
        Public Function GetCustomReportComputedFieldsView(ByVal ClusterCode As String, ByVal ReportID As Integer) As List(Of ComputedField) Implements IST.GetCustomReportComputedFieldsView
            ' Only fields of the same cluster and report are taken. The query is ordered by
            ' FieldPosition and run by ToList before it returns.
            Return (From F In Records(Of CustomReportComputedField)()
                    Where F.ClusterCode = ClusterCode AndAlso F.ReportID = ReportID
                    Order By F.FieldPosition
                    Select New ComputedField With {.ClusterCode = F.ClusterCode, .ReportID = F.ReportID, .FieldID = F.FieldID, .FieldName = F.FieldName,
                                                   .Expression = F.Expression, .FieldPosition = F.FieldPosition, .Visible = F.Visible}).ToList
        End Function

#End Region

#Region "Audit Log"

        ''' <summary>
        ''' The property's audit log, one line per changed field (a log without field details gives one
        ''' line), oldest first, with the names of its table, field, action, employee and login
        ''' employee. The mode narrows the tables: EmployeeLog to the employee tables, PayrollLog to
        ''' the tables that affect the payroll calculation, PostPayrollCalculation to the changes of
        ''' fields that affect it made after the pay month's last calculation (none before one); the
        ''' other modes take the tables given. Every other filter applies when it is given. Old and
        ''' new values that are dates are written with DateFormat, or DateTimeFormat when they hold a
        ''' time of day.
        ''' </summary>
        Public Function GetAuditLogView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AuditLogMode As Extensions.Constants.AuditLogModes, ByVal StartDate As Date?, ByVal EndDate As Date?, ByVal TablesList As List(Of String), ByVal EmployeeNumberList As List(Of String), ByVal ActionTypeList As List(Of String), ByVal LoginNameList As List(Of String), ByVal FieldName As String, ByVal TimeStamp As Date?, ByVal PayMonth As String, ByVal DateFormat As String, ByVal DateTimeFormat As String) As List(Of Views.Setup.General.AuditLog) Implements IST.GetAuditLogView
            Dim Result As New List(Of Views.Setup.General.AuditLog)
            ' A PayMonth replaces StartDate with the month's last trial calculation time and, once
            ' the month is posted, EndDate with its posting time. Any StartDate or EndDate passed
            ' in is overwritten.
            If Not String.IsNullOrEmpty(PayMonth) Then
                Dim Month As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
                ' An unknown month, or one never trial-calculated, returns the empty list at once.
                If Month Is Nothing OrElse Not Month.LastTrialDate.HasValue Then Return Result
                StartDate = Month.LastTrialDate
                If Month.Posted Then EndDate = Month.PostedOn
            End If
            ' The details are loaded together with their logs, so each log's field changes are
            ' read from memory in the loop below.
            Dim Logs As IQueryable(Of AuditLog) = DataContext.Set(Of AuditLog)().Include("AuditLogDetails").Where(Function(L) L.ClusterCode = ClusterCode AndAlso L.PropertyCode = PropertyCode)
            ' Each given filter adds a Where to the same query, and a filter left as Nothing adds
            ' none. TimeStamp must equal LogTime exactly.
            If StartDate.HasValue Then Logs = Logs.Where(Function(L) L.LogTime >= StartDate.Value)
            If EndDate.HasValue Then Logs = Logs.Where(Function(L) L.LogTime <= EndDate.Value)
            If TimeStamp.HasValue Then Logs = Logs.Where(Function(L) L.LogTime = TimeStamp.Value)
            ' A list that is Nothing skips this filter, but an empty list keeps no logs at all.
            ' The same holds for the three lists below.
            If TablesList IsNot Nothing Then Logs = Logs.Where(Function(L) TablesList.Contains(L.TableName))
            If EmployeeNumberList IsNot Nothing Then Logs = Logs.Where(Function(L) EmployeeNumberList.Contains(L.EmployeeNumber))
            If ActionTypeList IsNot Nothing Then Logs = Logs.Where(Function(L) ActionTypeList.Contains(L.ActionTypeCode))
            If LoginNameList IsNot Nothing Then Logs = Logs.Where(Function(L) LoginNameList.Contains(L.LoginName))

            ' The table, field, action and user records of the cluster are loaded once into lists,
            ' so the loop looks them up in memory instead of querying for each log.
            Dim Tables As List(Of AuditLogTable) = Records(Of AuditLogTable)().Where(Function(T) T.ClusterCode = ClusterCode).ToList
            Dim Fields As List(Of AuditLogField) = Records(Of AuditLogField)().Where(Function(F) F.ClusterCode = ClusterCode).ToList
            Dim Actions As List(Of AuditLogActionType) = Records(Of AuditLogActionType)().Where(Function(A) A.ClusterCode = ClusterCode).ToList
            Dim Users As List(Of User) = Records(Of User)().Where(Function(U) U.ClusterCode = ClusterCode).ToList
            Dim Basics As New Dictionary(Of String, Views.HR.EmployeeProfile.BasicDetails)
            ' Caches each employee's BasicDetails by number, so an employee who appears in many
            ' logs is read once. An empty number gives blank details, and an unknown number gives
            ' details holding only that number.
            Dim BasicOf = Function(Number As String) As Views.HR.EmployeeProfile.BasicDetails
                              If String.IsNullOrEmpty(Number) Then Return New Views.HR.EmployeeProfile.BasicDetails
                              If Not Basics.ContainsKey(Number) Then
                                  Dim E As Employee = GetEmployee(ClusterCode, PropertyCode, Number)
                                  Basics(Number) = If(E Is Nothing, New Views.HR.EmployeeProfile.BasicDetails With {.EmployeeNumber = Number}, CreateEmployeeBasicView(E))
                              End If
                              Return Basics(Number)
                          End Function
            Dim Written = Function(Value As String) As String
                              Dim D As Date
                              ' Values that are empty, numeric, or not dates under the invariant
                              ' culture are returned unchanged. Numeric values are excluded so
                              ' amounts and codes are not read as dates.
                              If String.IsNullOrEmpty(Value) OrElse IsNumeric(Value) OrElse Not Date.TryParse(Value, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, D) Then Return Value
                              ' A parsed date at midnight uses DateFormat; any other time of day
                              ' uses DateTimeFormat.
                              Return D.ToString(If(D.TimeOfDay = TimeSpan.Zero, DateFormat, DateTimeFormat))
                          End Function

            ' Logs are ordered by time, then by LogID for equal times, and loaded with ToList. The
            ' mode filters below run in memory over this list.
            For Each L As AuditLog In Logs.OrderBy(Function(X) X.LogTime).ThenBy(Function(X) X.LogID).ToList
                Dim Table As AuditLogTable = Tables.FirstOrDefault(Function(T) T.TableName = L.TableName)
                ' In EmployeeLog mode, logs of tables that are missing from AuditLogTable are
                ' dropped, as well as those of non-employee tables.
                If AuditLogMode = Extensions.Constants.AuditLogModes.EmployeeLog AndAlso (Table Is Nothing OrElse Not Table.IsEmployeeTable) Then Continue For
                ' PayrollLog and PostPayrollCalculation both keep only tables marked as affecting
                ' the payroll calculation.
                If (AuditLogMode = Extensions.Constants.AuditLogModes.PayrollLog OrElse AuditLogMode = Extensions.Constants.AuditLogModes.PostPayrollCalculation) AndAlso
                   (Table Is Nothing OrElse Not Table.AffectsPayrollCalculation) Then Continue For
                Dim Action As AuditLogActionType = Actions.FirstOrDefault(Function(A) A.ActionTypeCode = L.ActionTypeCode)
                Dim Employee = BasicOf(L.EmployeeNumber)
                Dim LoginUser As User = Users.FirstOrDefault(Function(U) U.LoginName = L.LoginName)
                ' The login employee is found through the user whose LoginName matches. When no
                ' user matches, BasicOf's empty-number case gives blank details.
                Dim LoginEmployee = BasicOf(If(LoginUser Is Nothing, Nothing, LoginUser.EmployeeNumber))
                Dim Details As List(Of AuditLogDetail) = L.AuditLogDetails.OrderBy(Function(D) D.FieldOrder).ToList
                ' Details are taken in FieldOrder. A log with no details gets a single Nothing
                ' entry, so it still yields one row.
                If Details.Count = 0 Then Details.Add(Nothing)
                For Each D As AuditLogDetail In Details
                    ' With a FieldName filter, the placeholder row of a log without details is
                    ' dropped, along with any detail of another field.
                    If FieldName IsNot Nothing AndAlso (D Is Nothing OrElse D.FieldName <> FieldName) Then Continue For
                    Dim Field As AuditLogField = If(D Is Nothing, Nothing, Fields.FirstOrDefault(Function(F) F.TableName = L.TableName AndAlso F.FieldName = D.FieldName))
                    ' PostPayrollCalculation also requires the field itself to affect the
                    ' calculation. The placeholder row has no field and passes this test.
                    If AuditLogMode = Extensions.Constants.AuditLogModes.PostPayrollCalculation AndAlso D IsNot Nothing AndAlso (Field Is Nothing OrElse Not Field.AffectsPayrollCalculation) Then Continue For
                    ' Missing lookups fall back to raw codes: the table description to TableName,
                    ' the field description to FieldName, and the action name to ActionTypeCode.
                    ' Old and new values prefer the stored description over the raw value before
                    ' date formatting.
                    Result.Add(New Views.Setup.General.AuditLog With {
                        .LogID = L.LogID, .LoginName = L.LoginName, .LogTime = L.LogTime.GetValueOrDefault, .ComputerName = L.ComputerName,
                        .ClusterCode = L.ClusterCode, .PropertyCode = L.PropertyCode, .TableName = L.TableName,
                        .TableDescription = If(Table Is Nothing, L.TableName, Table.TableDescription), .TableDescriptionAlternate = If(Table Is Nothing, Nothing, Table.TableDescriptionAlternate),
                        .IsEmployeeTable = Table IsNot Nothing AndAlso Table.IsEmployeeTable, .TableAffectsPayrollCalculation = Table IsNot Nothing AndAlso Table.AffectsPayrollCalculation,
                        .FieldOrder = If(D Is Nothing, 0, D.FieldOrder), .FieldName = If(D Is Nothing, Nothing, D.FieldName),
                        .FieldDescription = If(Field Is Nothing, If(D Is Nothing, Nothing, D.FieldName), Field.FieldDescription), .FieldDescriptionAlternate = If(Field Is Nothing, Nothing, Field.FieldDescriptionAlternate),
                        .FieldAffectsPayrollCalculation = Field IsNot Nothing AndAlso Field.AffectsPayrollCalculation,
                        .FieldOldValue = If(D Is Nothing, Nothing, Written(If(D.FieldOldValueDescription, D.FieldOldValue))),
                        .FieldNewValue = If(D Is Nothing, Nothing, Written(If(D.FieldNewValueDescription, D.FieldNewValue))),
                        .ActionTypeCode = L.ActionTypeCode, .ActionTypeName = If(Action Is Nothing, L.ActionTypeCode, Action.ActionTypeName), .ActionTypeNameAlternate = If(Action Is Nothing, Nothing, Action.ActionTypeNameAlternate),
                        .EmployeeNumber = L.EmployeeNumber, .EmployeeShortName = Employee.EmployeeShortName, .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeFullName = Employee.EmployeeFullName,
                        .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                        .LoginEmployeeNumber = LoginEmployee.EmployeeNumber, .LoginEmployeeShortName = LoginEmployee.EmployeeShortName, .LoginEmployeeStandardName = LoginEmployee.EmployeeStandardName,
                        .LoginEmployeeFullName = LoginEmployee.EmployeeFullName, .LoginEmployeeShortNameAlternate = LoginEmployee.EmployeeShortNameAlternate,
                        .LoginEmployeeStandardNameAlternate = LoginEmployee.EmployeeStandardNameAlternate, .LoginEmployeeFullNameAlternate = LoginEmployee.EmployeeFullNameAlternate})
                Next
            Next
            Return Result
        End Function

#End Region

#Region "Currencies"

        Public Function GetCurrency(ByVal CurrencyCode As String) As Currency Implements IST.GetCurrency
            ' Currencies are looked up by code alone, with no cluster or property part.
            Return Records(Of Currency)().FirstOrDefault(Function(C) C.CurrencyCode = CurrencyCode)
        End Function

#End Region

    End Class

End Namespace
