' Handles three HR payroll jobs and one helper check. It turns approved and posted timekeeping
' rows into overtime records under one new posting, and it saves a day-by-day credit vacation
' sheet by merging runs of days into vacation records or retracting cleared ones. It also builds
' the next posting document number and posts a casual worker's attendance into the monthly casual
' payroll sheet. The public methods and the casual posting pass Commit through or check it
' themselves. Helpers get False, so the DataContext changes are saved at most once, at the end,
' and only when Commit is True.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.HR

Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.SystemViews.Rights

Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR


        ''' <summary>
        ''' Reads the period's attendance rows once, then works employee by employee. Each day with
        ''' overtime hours is classed as holiday or normal, and the method derives its days, pay
        ''' rate and amount and inserts one overtime record. Every row of that employee is then
        ''' marked posted under the same posting ID.
        ''' </summary>
        Public Sub PostOvertimeSheetDayByDay(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, DocumentNumber As String, EmployeeList As List(Of String), UserID As Integer, Commit As Boolean) Implements IHR.PostOvertimeSheetDayByDay
            Dim Property1 As [Property]
            Dim CurrencyDecimals As Integer

            Dim Employee As New Employee
            Dim OvertimeSalary As Decimal
            Dim OvertimeRateHours As Decimal
            Dim TotalOvertimeHours As Decimal

            Dim ST As IST = Me.GetST
            Dim UserFlags = ST.GetUserFlags(ClusterCode, PropertyCode, UserID)
            Dim Property2 = ST.GetProperty(ClusterCode, PropertyCode)
            Dim TK As ITK = Me.GetTK()
            Dim DailySheet As List(Of TKDailySheet)
            ' A property with timekeeping blocked may only be posted by a user whose flags allow
            ' blocking timekeeping; anyone else stops here before anything is written.
            If Property2.TKBlocked And Not UserFlags.CanBlockTimekeeping Then
                Throw New TimeKeepingIsBlockedException
            End If
            Dim ShiftInDailySheet As String = ""
            Dim EmployeeTypeInDailySheet As String = ""
            Dim CurrencyInEmployee As String = ""
            Dim OffDayDate As Date = Nothing
            Dim DailySheetDate As Date
            Dim DailySheetWorkingHours As Decimal
            Dim EdittingAttendanceDays As Decimal
            Dim OvertimeDays As Decimal
            Dim NewOTTypeCode As String
            Dim NewOTRate As Decimal
            Dim OvertimeAmount As Decimal
            Dim AccrueOvertime As Boolean
            Dim IsPublicDay As Boolean
            Dim EmployeeDailySheetForPosting As List(Of TKDailySheet)
            Dim Employeeovertime As Overtime
            Dim NewTKPostingID As Integer
            Property1 = ST.GetProperty(ClusterCode, PropertyCode)
            Dim ShiftData As TKShiftPrst = New TKShiftPrst(DataContext)
            ' The posting ID is taken once and reused for the posting header, every overtime
            ' record and every daily sheet row, which ties the whole run together.
            NewTKPostingID = TK.GetNewTKPostingID(ClusterCode)
            '-----------------Get Attendance Transactions For period-----------------------------------------------
            DailySheet = TK.GetAttendanceSheetForPosting(ClusterCode, PropertyCode, StartDate, EndDate).ToList

            'Delete Non Approved Records from Attendance Sheet
            DailySheet = DailySheet.Where(Function(S As TKDailySheet) S.Approved = True).ToList

            ' Two separate empty checks give different exceptions: none approved at all, versus
            ' approved rows existing but none with Posted set.
            If DailySheet.Count = 0 Then
                Throw New TherearenotapprovedrecordsinthisperiodException
            End If

            '------------------------Delete Non Post Records-------------------
            DailySheet = DailySheet.Where(Function(S As TKDailySheet) S.Posted = True).ToList
            ' From here only rows that are both Approved and Posted remain, so later steps never
            ' see an unapproved or unposted row.
            If DailySheet.Count = 0 Then
                Throw New NoRecordsToPerformThisOperation
            End If

            ' The header goes in before any overtime row that carries NewTKPostingID, and it is
            ' written with Commit False.
            Me.InsertTKPosting(ClusterCode, PropertyCode, PayMonth, NewTKPostingID, UserID, False)

            TotalOvertimeHours = 0

            For K = 0 To (EmployeeList.Count - 1)
                ' An employee number with no rows in the sheet still gets its employee and monthly
                ' payroll looked up, but produces no overtime and no posted rows.
                Employee = Me.GetEmployee(ClusterCode, PropertyCode, EmployeeList(K))
                EmployeeTypeInDailySheet = Employee.EmployeeTypeCode
                CurrencyInEmployee = Employee.CurrencyCode
                CurrencyDecimals = Employee.Currency.CurrencyDecimals
                Dim hasOffday As Boolean = False
                'Days Sheet For Employees From Daily Sheet To Post
                EmployeeDailySheetForPosting = DailySheet.Where(Function(S As TKDailySheet) S.EmployeeNumber = Employee.EmployeeNumber).ToList
                ' Fetched once per employee and handed to the overtime salary lookup for each of
                ' that employee's days.
                Dim monthToAddImportedOvertime As MonthlyPayroll = ST.GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, Employee.EmployeeNumber)
                For i = 0 To EmployeeDailySheetForPosting.Count - 1

                    ' Compares dates only, so a time part on TKDate or on the period bounds does
                    ' not exclude a row on the first or last day.
                    If EmployeeDailySheetForPosting(i).TKDate.Date >= StartDate.Date And EmployeeDailySheetForPosting(i).TKDate.Date <= EndDate.Date Then

                        DailySheetDate = EmployeeDailySheetForPosting(i).TKDate.Date
                        Dim dayNumber As Integer = DailySheetDate.DayOfWeek
                        ' OTHours is held as Object so a missing value can be told apart from
                        ' zero. A row without hours gets no overtime, but it is still marked
                        ' posted in the loop below.
                        Dim Fld As Object = EmployeeDailySheetForPosting(i).OTHours
                        ShiftInDailySheet = EmployeeDailySheetForPosting(i).ShiftCode
                        'Flags to pick the appropriate overtime type in case of public holiday or off day
                        If Me.GetTK().EmployeeHasScheduledOffDay(ClusterCode, PropertyCode, EmployeeDailySheetForPosting(i).EmployeeNumber, DailySheetDate.Date) Then
                            hasOffday = True
                        Else
                            hasOffday = False
                        End If
                        IsPublicDay = False
                        If Me.GetTK().PublicHolidayExists(Property1.ClusterCode, Property1.PropertyCode, DailySheetDate.Date) Then
                            IsPublicDay = True
                        Else
                            IsPublicDay = False
                        End If
                        If Fld IsNot Nothing Then
                            DailySheetWorkingHours = EmployeeDailySheetForPosting(i).OTHours
                            OvertimeSalary = Me.GetEmployeeOvertimeSalary(ClusterCode, PropertyCode, EmployeeList(K), PayMonth, monthToAddImportedOvertime)
                            OvertimeRateHours = Me.GetOvertimeRateHours(ClusterCode, PropertyCode, EmployeeList(K), DailySheetDate.Date)
                            ' Rate hours is the divisor for overtime days below, so zero is
                            ' rejected here rather than letting the division fail.
                            If OvertimeRateHours = 0 Then
                                Throw New InvalidworkinghoursvalueException
                            End If
                            'check the holiday overtime rates incase the day is an holiday
                            If hasOffday Or IsPublicDay Then

                                ' An off day or public holiday uses type "H"; any other day uses
                                ' "N". OvertimeDays holds the type's OTRate multiplier, not a day
                                ' count.
                                OvertimeDays = ST.GetOvertimeType(ClusterCode, PropertyCode, "H").OTRate
                                NewOTTypeCode = "H"
                            Else

                                OvertimeDays = ST.GetOvertimeType(ClusterCode, PropertyCode, "N").OTRate
                                NewOTTypeCode = ST.GetOvertimeType(ClusterCode, PropertyCode, "N").OTTypeCode

                            End If
                            If ST.GetOvertimeSetup(Property1.ClusterCode, Property1.PropertyCode).AccrueOvertime = True Then
                                ' With accrual on, hours are weighted by the rate. Example: 4
                                ' hours at rate 1.5 with 8 rate hours gives 0.75 days; without
                                ' accrual the same hours give 4 / 8 = 0.5 days.
                                EdittingAttendanceDays = Math.Round((DailySheetWorkingHours * OvertimeDays) / OvertimeRateHours, 2, MidpointRounding.AwayFromZero)

                            Else
                                EdittingAttendanceDays = Math.Round(DailySheetWorkingHours / OvertimeRateHours, 2, MidpointRounding.AwayFromZero)

                            End If
                            NewOTRate = Me.GetOvertimePayRate(ClusterCode, PropertyCode, PayMonth, DailySheetDate.Date, EmployeeList(K), OvertimeDays)
                            ' Rounded to the employee's currency decimals, half away from zero.
                            ' Example: pay rate 12.345 times 3 hours is 37.035, which becomes
                            ' 37.04 at two decimals.
                            OvertimeAmount = Math.Round(NewOTRate * DailySheetWorkingHours, CurrencyDecimals, MidpointRounding.AwayFromZero)
                            AccrueOvertime = ST.GetOvertimeSetup(Property1.ClusterCode, Property1.PropertyCode).AccrueOvertime
                            ' A record already held for this employee, date and document number
                            ' aborts the whole posting. The exception is thrown before SaveChanges
                            ' is reached.
                            If Me.OvertimeExists(ClusterCode, PropertyCode, EmployeeList(K), DailySheetDate.Date, DocumentNumber) = False Then
                                ' Zero hours create no overtime record, even though the row is
                                ' still posted afterwards.
                                If DailySheetWorkingHours <> 0 Then
                                    Employeeovertime = New Overtime
                                    With Employeeovertime
                                        .ClusterCode = ClusterCode
                                        .PropertyCode = PropertyCode
                                        .EmployeeNumber = EmployeeList(K)
                                        .OTDate = DailySheetDate.Date
                                        .PayMonth = PayMonth
                                        .DocumentNumber = DocumentNumber
                                        .OTTypeCode = NewOTTypeCode
                                        .OTRate = OvertimeDays
                                        .PayRate = NewOTRate
                                        .OTHours = DailySheetWorkingHours
                                        .OTDays = EdittingAttendanceDays
                                        .OTAmount = OvertimeAmount
                                        .Accrued = AccrueOvertime
                                        .Posted = True
                                        .OTSalary = OvertimeSalary
                                        .TKPostingID = NewTKPostingID
                                    End With
                                    ' The record is written by InsertTimeKeepingOvertime with the
                                    ' chosen type code, rate, hours, accrual flag and posting ID,
                                    ' without committing.
                                    Me.InsertTimeKeepingOvertime(ClusterCode, PropertyCode, PayMonth, DailySheetDate.Date, DocumentNumber, EmployeeList(K), NewOTTypeCode, OvertimeDays, DailySheetWorkingHours, AccrueOvertime, NewTKPostingID, UserID, False)

                                End If
                            Else
                                Throw New ThereisAlreadyOvertimeRecordonthisDateException
                            End If

                        End If

                    End If
                Next

                ' Every row of the employee is stamped with the posting ID. This includes rows
                ' outside the date range and rows without hours, not only those that produced
                ' overtime.
                For Each DailySheetItem As TKDailySheet In EmployeeDailySheetForPosting
                    Me.PostOvertimeTKDailySheet(DailySheetItem, NewTKPostingID)
                Next

            Next
            ' All the inserts above were made with Commit False, so this single save writes the
            ' header, the overtime records and the posted rows together.
            If Commit Then
                DataContext.SaveChanges()
            End If
        End Sub

        ''' <summary>
        ''' CreditSheet maps each date to a vacation type code, or to Nothing for a day being
        ''' cleared. Entries are walked by index, and the run grouping expects them in ascending
        ''' date order.
        ''' </summary>
        Public Sub SaveCreditVacationSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, EmployeeNumber As String,
                                           CreditSheet As Dictionary(Of Date, String), UserID As Integer, ModuleName As String, Commit As Boolean) Implements IHR.SaveCreditVacationSheet
            Dim Count As Integer = CreditSheet.Count
            Dim Month As Integer
            Dim VacationTypeCode As String
            Dim CurrentSheetDate As Date
            Dim CreditVacationType As VacationType
            Dim VacationPeriodStartDate As Date
            Dim CurrentPayRollMonth As PayrollMonth
            Dim CreditVacation As EmployeeVacation
            Dim MyST As IST = Me.GetST
            Dim Employee As Employee
            Dim RecordExist As EmployeeVacation
            Dim SucceedItem As EmployeeVacation


            CreditVacation = New EmployeeVacation
            Employee = Me.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            '----------------
            Dim TherAreDifferNumberOfDays As Integer = 1 'counter to add all articles that have the same number of days
            ' The first open run begins at the first key. After each run closes, or after a
            ' cleared day, the next run starts at the following key.
            VacationPeriodStartDate = CreditSheet.Keys(0).Date  'the start date of vacation period is the selected start Date
            '---------------
            'start check  the difference in the vacation days between items(Processdate differ)
            For i As Integer = 0 To CreditSheet.Count - 1
                ' A non-Nothing value adds credit vacation; Nothing sends the day to the retract
                ' branch below.
                If CreditSheet.Values(i) IsNot Nothing Then
                    If Not (i = Count - 1) Then
                        ' Consecutive dates with the same type only extend the run and skip ahead.
                        ' Example: 1, 2 and 3 March as "A" then 5 March as "A" close one run of 3
                        ' days at 3 March, because the next key is 2 days away. Then 5 March forms
                        ' a run of 1.
                        Month = DateDiff(DateInterval.Day, CreditSheet.Keys(i).Date, CreditSheet.Keys(i + 1).Date)
                        If Month = 1 AndAlso CreditSheet.Values(i) = CreditSheet.Values(i + 1) Then  'if two consequent days have the same vacation type
                            TherAreDifferNumberOfDays = TherAreDifferNumberOfDays + 1
                            Continue For
                        End If
                    End If

                    CurrentSheetDate = CreditSheet.Keys(i)
                    CreditVacationType = MyST.GetVacationType(ClusterCode, PropertyCode, CreditSheet.Values(i))
                    VacationTypeCode = CreditVacationType.VacationTypeCode 'get vacation type from code (if the item is not null ,string value is the type)
                    ' The days are the run length times the type's CreditFactor. For example, a
                    ' 3-day run with factor 1 gives 3. The record is flagged "D", marked as credit
                    ' and left unposted with no pay month.
                    CreditVacation = New EmployeeVacation With
                        {.ClusterCode = ClusterCode,
                        .PropertyCode = PropertyCode,
                        .EmployeeNumber = EmployeeNumber,
                        .StartDate = VacationPeriodStartDate,
                        .EndDate = CreditSheet.Keys(i),
                        .VacationDays = TherAreDifferNumberOfDays * CreditVacationType.CreditFactor,
                        .AdjustmentFlag = "D",
                        .Credit = True,
                        .VacationTypeCode = VacationTypeCode,
                        .AddedBySystem = False,
                        .AddedByTK = False,
                        .Posted = False,
                        .PayMonth = Nothing
                        }

                    ' Only the first existing vacation that starts inside the new period is
                    ' absorbed: the new record takes its EndDate when that is later, and the old one is removed.
                    RecordExist = (From STEV1 In Employee.EmployeeVacations
                                   Where STEV1.StartDate >= VacationPeriodStartDate AndAlso
                                         STEV1.StartDate <= CurrentSheetDate).FirstOrDefault
                    ' Once an existing record is absorbed, VacationDays becomes the inclusive
                    ' calendar span and the credit factor no longer applies. Example: start 1
                    ' March with an absorbed end of 6 March gives 6 days.
                    If RecordExist IsNot Nothing Then
                        'edit the change by changing start_date of an over-lapped record 
                        If RecordExist.EndDate > CreditVacation.EndDate Then
                            CreditVacation.EndDate = RecordExist.EndDate
                        End If
                        CreditVacation.VacationDays = DateDiff(DateInterval.Day, CreditVacation.StartDate, CreditVacation.EndDate.Value) + 1
                        Employee.EmployeeVacations.Remove(RecordExist)
                    End If
                    '********
                    'we split this code to solve the eception if two overlapped records occurred
                    SucceedItem = (From STEV3 In Employee.EmployeeVacations
                                   Where STEV3.StartDate < VacationPeriodStartDate AndAlso
                                         STEV3.EndDate >= VacationPeriodStartDate).FirstOrDefault


                    '********
                    'solve error for exception in two overlaped records
                    If SucceedItem IsNot Nothing Then
                        ' A record that began before the run and still covers its first day is
                        ' merged in too. The new record takes that earlier start and the span is
                        ' recounted.
                        CreditVacation.StartDate = SucceedItem.StartDate
                        CreditVacation.VacationDays = DateDiff(DateInterval.Day, CreditVacation.StartDate, CreditVacation.EndDate.Value) + 1
                        Employee.EmployeeVacations.Remove(SucceedItem)

                    End If
                    ' After the removals above, any vacation that still starts inside the run's
                    ' window blocks the insert. This happens when more than one existing record
                    ' started there, since only the first one was removed.
                    If Not (Employee.EmployeeVacations.Any(Function(S As EmployeeVacation) S.StartDate >= VacationPeriodStartDate AndAlso S.StartDate <= CreditSheet.Keys(i))) Then
                        ' Validation runs before the record joins the employee's collection. The
                        ' off-day and public-day attendance is then handled across the run's
                        ' dates.
                        Me.ValidateInsertEmployeeVacation(Employee, CreditVacation, UserID, False, ModuleName)
                        Employee.EmployeeVacations.Add(CreditVacation)
                        Me.HandleOffDaysAndPublicDaysAttendance(ClusterCode, PropertyCode, EmployeeNumber, VacationPeriodStartDate, CreditSheet.Keys(i), False)
                    End If
                    ' The run counter is reset to one day for the next group of dates.
                    TherAreDifferNumberOfDays = 1
                    If Not (i = Count - 1) Then
                        VacationPeriodStartDate = CreditSheet.Keys(i + 1) 'another vacation Period 
                    End If

                Else
                    'Start Handle Retract  or delete
                    'here you got the very first Record that you will delete
                    CreditVacation = (From STEV10 In Employee.EmployeeVacations
                                      Where STEV10.StartDate = CreditSheet.Keys(i).Date).FirstOrDefault
                    ' Without a vacation starting on the cleared day, the one that began earlier
                    ' and still covers it is taken instead.
                    If CreditVacation Is Nothing Then
                        ' Without a vacation starting on the cleared day, the one that began
                        ' earlier and still covers it is used instead.
                        CreditVacation = (From STEV4 In Employee.EmployeeVacations
                                          Where STEV4.StartDate < CreditSheet.Keys(i).Date AndAlso
                                                STEV4.EndDate >= CreditSheet.Keys(i).Date).FirstOrDefault
                    End If

                    ' When no vacation covers the cleared day, nothing is retracted. The
                    ' retraction is followed by the attendance update for that day, and then by
                    ' the delete validation, all without committing.
                    If CreditVacation IsNot Nothing Then
                        Me.RetractVacations(ClusterCode, PropertyCode, EmployeeNumber, CreditSheet.Keys(i),
                                     CreditVacation.StartDate, CreditVacation.EndDate, False, "CR")
                        Me.GetTK().UpdateEmployeeAttendanceSheetForDeleteingCreditVacationOnOffDay(CreditVacation.ClusterCode, CreditVacation.PropertyCode, CreditVacation.EmployeeNumber, CreditSheet.Keys(i), False)
                        Me.ValidateDeleteEmployeeVacation(CreditVacation, UserID, False, ModuleName)
                    End If
                    ' A cleared day also ends any run, so the next key starts a fresh period.
                    If Not (i = Count - 1) Then
                        VacationPeriodStartDate = CreditSheet.Keys(i + 1) ' put the start Date of next period
                    End If
                End If
            Next
            ' Balances are recalculated once, after all runs and retractions, against the current
            ' payroll month.
            CurrentPayRollMonth = MyST.GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            Me.CalculateEmployeeVacationCurrentBalances(Employee, CurrentPayRollMonth, False)

            If Commit Then
                DataContext.SaveChanges()
            End If
        End Sub

        Private Sub ValidateSaveCreditSheet(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, ModuleName As String, UserID As Integer)

        End Sub


        ''' <summary>
        ''' Numbers postings per cluster, property and pay month. The number is the count of
        ''' existing postings plus one, so the first posting in a month ends in "/1".
        ''' </summary>
        Public Function GetNextPostingDocumentNumber(ClusterCode As String, PropertyCode As String, PayMonth As String) As String Implements IHR.GetNextPostingDocumentNumber
            Dim count As Integer
            Dim result As Integer
            Dim NewpostingList As IQueryable(Of TKPosting)
            Dim TKPostingPrst As New TKPostingPrst(DataContext)
            Dim TKPostingList As IQueryable(Of TKPosting) = TKPostingPrst.GetAll
            NewpostingList = TKPostingList.Where(Function(p) p.ClusterCode = ClusterCode And p.PropertyCode = PropertyCode And p.PayMonth = PayMonth)
            If Not NewpostingList.FirstOrDefault Is Nothing Then
                result = NewpostingList.ToList.Count + 1
            Else
                result = 1
            End If
            count = result
            ' Substring needs PayMonth & "/" & count to reach 9 characters for a one-digit count
            ' and 8 plus the number of digits otherwise, so PayMonth must be at least 7 characters. Example: a
            ' seven-character PayMonth with four postings gives PayMonth & "/5".
            If count.ToString.Length = 1 Then
                Return (PayMonth & "/" & count).Substring(0, 9)
            Else
                ' With a seven-character PayMonth the whole string is kept for any count. Example:
                ' twelve existing postings give PayMonth & "/13" with length 10.
                Return (PayMonth & "/" & count).Substring(0, 8 + count.ToString.Length)
            End If
        End Function

        ''' <summary>
        ''' Returns True when the employee is in state "T" with a termination date on or before the
        ''' payroll month's last date, and the employee type is paid monthly ("M"). Example: an
        ''' active employee gives Monthly False, Result True, and the function returns False.
        ''' </summary>
        Private Function IsEmployeeEligibleForPostAttendanceSheetInFutureMonth(ByVal Employee As Employee, CurrentPayrollMonth As PayrollMonth) As Boolean

            Dim TerminatedEmployeeTypeBeforeLastDate As Boolean? = (Employee.EmployeeStateCode = "T" AndAlso Employee.TerminationDate <= CurrentPayrollMonth.LastDate)
            Dim Monthly As Boolean? = (TerminatedEmployeeTypeBeforeLastDate AndAlso Employee.EmployeeType.PaymentDurationCode = "M")
            Dim Result As Boolean? = Not Monthly
            If Result Then
                Return False
            End If
            Return True

        End Function

        ''' <summary>
        ''' Works out regular days and casual off days from the daily sheet. It writes or updates
        ''' the employee's monthly casual payroll sheet for the pay month, then marks every row
        ''' posted under the given posting ID.
        ''' </summary>
        Private Sub PostCasualAttendance(STManager As IST, Employee As Employee, PayMonth As String, ByRef DailySheet As List(Of TKDailySheet), TKPostingID As Integer, Commit As Boolean)
            Dim MonthlyCasualSheet As MonthlyPayrollCasualSheet
            Dim j As Integer
            Dim NormalDailyRate As Decimal
            Dim RegularDays As Decimal
            Dim CasualOffDays As Decimal
            Dim ActualMonthlyBasicSalaryforCasual As Decimal
            Dim AttendanceSetup As AttendanceSetup
            Dim PayrollSetup As PayrollSetup
            Dim ExchangeRate As Double

            PayrollSetup = STManager.GetPayrollSetup(Employee.ClusterCode, Employee.PropertyCode)
            AttendanceSetup = STManager.GetAttendanceSetup(Employee.ClusterCode, Employee.PropertyCode)
            ' The employee's current basic salary is used as the daily rate for a casual worker.
            NormalDailyRate = Employee.CurrentBasicSalary
            ExchangeRate = STManager.GetExchangeRateByMonth(Employee.ClusterCode, Employee.PropertyCode, PayMonth, Employee.CurrencyCode)

            RegularDays = Me.GetRegularDaysFromDailySheet(DailySheet)
            ' With no regular days the casual payroll sheet is left untouched, but the rows are
            ' still posted below.
            If RegularDays <> 0 Then
                CasualOffDays = STManager.GetCasualOffDays(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, RegularDays)
                ActualMonthlyBasicSalaryforCasual = STManager.GetActualMonthlyBasisSalaryForCasualSheet(RegularDays, CasualOffDays, NormalDailyRate)
                MonthlyCasualSheet = STManager.GetMonthlyPayrollCasualSheetByEmployeeNumber(Employee.ClusterCode, Employee.PropertyCode, PayMonth, Employee.EmployeeNumber)
                If MonthlyCasualSheet Is Nothing Then


                    ' A new sheet starts with the two trailing amounts at zero, and it uses the
                    ' current basic salary as its daily rate.
                    STManager.InsertMonthlyPayrollCasualSheet(Employee.ClusterCode, Employee.PropertyCode, PayMonth, Employee.EmployeeNumber, NormalDailyRate, RegularDays, CasualOffDays, ActualMonthlyBasicSalaryforCasual, 0, 0, Commit)
                Else

                    ' An update keeps the stored DailyRate, SCDailyRate and SCAmount. It replaces
                    ' only the day counts and the actual monthly basic salary.
                    STManager.UpdateMonthlyPayrollCasualSheet(Employee.ClusterCode, Employee.PropertyCode, PayMonth, Employee.EmployeeNumber, MonthlyCasualSheet.DailyRate, RegularDays, CasualOffDays, ActualMonthlyBasicSalaryforCasual, MonthlyCasualSheet.SCDailyRate, MonthlyCasualSheet.SCAmount, Commit)
                End If
            End If
            ' Every row passed in is posted, whether or not any casual sheet was written, so the
            ' caller decides which rows this employee owns.
            For j = 0 To DailySheet.Count - 1

                Me.PostTKDailySheet(DailySheet(j), TKPostingID)

            Next
        End Sub
    End Class
End Namespace
