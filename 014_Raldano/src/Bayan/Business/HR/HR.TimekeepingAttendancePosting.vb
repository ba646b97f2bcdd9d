' Posts daily timekeeping records into payroll and vacation data, and maintains credit vacations
' entered from a date-by-date credit sheet. Labor posting totals regular hours, inserts or updates
' the employee's monthly labor payroll sheet, and then stamps each daily record with the posting
' ID. Vacation posting groups consecutive same-type days into debit vacations and adds their day
' counts per type to a caller-supplied dictionary; balance and month-length checks run on those
' totals afterwards. InsertTKPosting writes the posting header whose ID the daily records and
' vacations carry. SaveCreditVacationSheet creates merged credit vacations for runs of dates,
' retracts credit vacations for dates with no type, recalculates balances, and saves the shared
' DataContext only when Commit is set.
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Business.Common
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Base
Imports System.Data.Entity
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.MSSQL.Core.Helpers.Extender
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.HR
Partial Public Class HR : Inherits BusinessManagerBase : Implements IHR


#Region "Time Keeping"

#Region "Timekeeping Attendance Posting"
    'This Region Has Functions That Are Used In Posting Process
    'Each Function Take the daily value from Attendance Sheet And Add It 
    'To Extra Pay or Extra Hours Column.
    'If The Function Is Called In Posting Attendance Sheet Then It Adds The 
    'TK Posting Record To Attendance Sheet And In Case Of Add Vacation 
    'Function Then The Function Add It In Employee Vacation Table.
    Private Function GetRegularDaysFromDailySheet(ByVal DailySheet As List(Of TKDailySheet)) As Decimal
        ' Select followed by Count just counts the records, so each daily record counts as one
        ' regular day whatever its PresentType, including Nothing; an empty list yields 0, and the
        ' Integer is widened to Decimal on return.
        Dim RegularDays As Integer = DailySheet.Select(Function(TK) TK.PresentType).Count
        Return RegularDays
    End Function

    ''' <summary>
    ''' Posts a labor employee's regular hours for PayMonth into the monthly labor payroll sheet,
    ''' then marks every passed daily record as posted under TKPostingID. The records are stamped
    ''' even when the hours total is zero and no payroll row is touched.
    ''' </summary>
    Private Sub PostLaborAttendance(ByVal STManager As IST, ByVal Employee As Employee, ByVal PayMonth As String,
                                    ByRef TKDailySheet As List(Of TKDailySheet), ByVal TKPostingID As Integer, ByVal Commit As Boolean)

        Dim PayrollSetup As PayrollSetup = STManager.GetPayrollSetup(Employee.ClusterCode, Employee.PropertyCode)
        Dim RegularDaysPerOffDay As Integer = PayrollSetup.RegularDaysPerOffDay

        Dim EmployeeBasicSalary As Decimal = CDec(Employee.CurrentBasicSalary)
        Dim ExchangeRate As Decimal = CDec(STManager.GetExchangeRateByMonth(Employee.ClusterCode, _
                                                                            Employee.PropertyCode, PayMonth, _
                                                                            Employee.CurrencyCode))

        Dim RegularHours As Decimal = GetRegularHoursFromDailySheet(TKDailySheet)
        ' Rounds to two places with halves going away from zero, e.g. 7.125 becomes 7.13 and
        ' -7.125 becomes -7.13, so the stored hours and the pay derived from them share that
        ' precision.
        RegularHours = Math.Round(RegularHours, 2, MidpointRounding.AwayFromZero)

        ' A zero total skips the payroll sheet entirely; a negative total is still posted.
        If RegularHours <> 0 Then
            'Update Monthly Payroll Sheet 
            Dim MonthlyPayrollLaborSheet As MonthlyPayrollLaborSheet = _
                        STManager.GetMonthlyPayrollLaborSheetByEmployeeNumber( _
                                                                              Employee.ClusterCode, _
                                                                              Employee.PropertyCode, _
                                                                              PayMonth, _
                                                                              Employee.EmployeeNumber)
            ' With no labor sheet row yet for this employee and month, a new row is inserted with
            ' zero off hours, extra hours and extra pay, so its total equals the actual regular
            ' pay.
            If MonthlyPayrollLaborSheet Is Nothing Then
                'Insert
                Dim ActualRegularPay As Decimal = STManager.GetActualRegularPayForLaborSheet( _
                                                    RegularHours, 0, EmployeeBasicSalary)
                STManager.InsertMonthlyPayrollLaborSheet(Employee.ClusterCode, Employee.PropertyCode, PayMonth, Employee.EmployeeNumber, _
                                                         EmployeeBasicSalary, RegularHours, 0, ActualRegularPay, EmployeeBasicSalary, _
                                                         0, 0, ActualRegularPay, Commit)
            Else

                'Update
                'Add The Regular Working Hours To Regular Hours Column
                Dim NewActualRegularPay As Decimal = _
                    STManager.GetActualRegularPayForLaborSheet(RegularHours, MonthlyPayrollLaborSheet.OffHours, _
                                                               EmployeeBasicSalary)
                ' For an existing row, pay is recomputed from the new regular hours and the stored
                ' off hours, and the total is stored extra pay plus that pay, e.g. 150 extra and
                ' 900 regular give 1050; a Nothing ExtraPay makes Total Nothing.
                Dim Total As Decimal? = MonthlyPayrollLaborSheet.ExtraPay + _
                                        NewActualRegularPay
                ' Stored OffHours, ExtraHours and ExtraPay are passed back unchanged, while
                ' RegularHours is passed as this posting's value and is not summed here with the
                ' stored regular hours.
                STManager.UpdateMonthlyPayrollLaborSheet(Employee.ClusterCode, Employee.PropertyCode, PayMonth, Employee.EmployeeNumber, _
                                                         EmployeeBasicSalary, RegularHours, MonthlyPayrollLaborSheet.OffHours, _
                                                         NewActualRegularPay, EmployeeBasicSalary, MonthlyPayrollLaborSheet.ExtraHours, _
                                                         MonthlyPayrollLaborSheet.ExtraPay, Total, Commit)


            End If


        End If


        ' Runs after the payroll write; it only sets the posting flag and ID on the in-memory
        ' records.
        For I As Integer = 0 To TKDailySheet.Count - 1
            PostTKDailySheet(TKDailySheet(I), TKPostingID)
        Next
    End Sub

    ''' <summary>
    ''' Reports whether an overtime row exists for this employee with the exact document number and
    ''' OTDate; OTDate is compared as a full DateTime, so a differing time part does not match.
    ''' </summary>
    Private Function OvertimeExists(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                    ByVal EmployeeNumber As String, ByVal OTDate As DateTime, _
                                    ByVal DocumentNumber As String) As Boolean
        Dim OvertimePersist As New OvertimePrst(DataContext)

        Dim Overtimes = From Overtime In OvertimePersist.GetAll
                        Where Overtime.ClusterCode = ClusterCode _
                        AndAlso Overtime.PropertyCode = PropertyCode _
                        AndAlso Overtime.EmployeeNumber = EmployeeNumber _
                        AndAlso Overtime.DocumentNumber = DocumentNumber _
                        AndAlso Overtime.OTDate = OTDate

        ' Matching rows are materialized and counted, so one or more matches returns True and none
        ' returns False.
        Dim Ots = Overtimes.ToList

        If Ots.Count <> 0 Then
            Return True
        Else

            Return False
        End If


    End Function

    ''' <summary>
    ''' Posted and TKPostingID are set together, so a posted record names the posting that consumed
    ''' it.
    ''' </summary>
    Private Sub PostTKDailySheet(ByVal TKDailySheet As TKDailySheet, ByVal PostingID As Integer)
        TKDailySheet.Posted = True
        TKDailySheet.TKPostingID = PostingID
    End Sub

    ''' <summary>
    ''' Overtime posting uses its own flag and ID fields, so a record's overtime is posted
    ''' independently of its regular attendance posting.
    ''' </summary>
    Private Sub PostOvertimeTKDailySheet(ByVal TKDailySheet As TKDailySheet, ByVal PostingID As Integer)
        TKDailySheet.OTPosted = True
        TKDailySheet.OTPostingID = PostingID
    End Sub

    ''' <summary>
    ''' Clears the posting link along with the flag, so the record no longer points at any posting.
    ''' </summary>
    Private Sub UnPostTKDailySheet(ByVal TKDailySheet As TKDailySheet)
        TKDailySheet.Posted = False
        TKDailySheet.TKPostingID = Nothing
    End Sub

    ''' <summary>
    ''' Groups the records into runs of consecutive days with the same vacation type and inserts one
    ''' debit vacation per run. For example, days 1, 2 and 3 of type A, day 5 of type A and day 6 of
    ''' type B give three vacations: A 1–3, A 5–5 and B 6–6. The list must be non-empty and ordered
    ''' by date, since index 0 seeds the first run and only neighbouring records are compared.
    ''' </summary>
    Private Sub PostTKDailySheetWithVacation(ByVal STManager As IST, ByVal TKManager As ITK, ByVal MainSetup As MainSetup, _
                                                 ByVal Employee As Employee, ByVal TKDailyRecords As List(Of TKDailySheet), _
                                                 ByVal DocumentNumber As String, ByVal PostingID As Integer, ByVal UserID As Integer, _
                                                 ByRef EmployeeAddedVacations As Dictionary(Of VacationType, Decimal), ByVal Commit As Boolean)
        Dim TotalVacationDays As Decimal = 0

        Dim StartDate As DateTime = TKDailyRecords(0).TKDate
        Dim EndDate As DateTime = TKDailyRecords(0).TKDate


        For I As Integer = 0 To TKDailyRecords.Count - 1
            If I <> TKDailyRecords.Count - 1 Then
                'If Not Last Record
                'If Next Day Is Vacation And Equal Vacation Type Then

                If DateDiff(DateInterval.Day, TKDailyRecords(I).TKDate, _
                            TKDailyRecords(I + 1).TKDate) = 1 AndAlso TKDailyRecords(I).VacationTypeCode = _
                            TKDailyRecords(I + 1).VacationTypeCode Then
                    ' Still inside a run: only the end date moves forward, and nothing is inserted
                    ' until the run breaks.
                    EndDate = TKDailyRecords(I).TKDate
                Else
                    'Next Day Is Not Vacation Or Vacation With Different Type 
                    'Save Vacation Record For The Previous Days
                    'Set Start Date For The New Vacation Type Is The Same Date Of I+1 

                    EndDate = TKDailyRecords(I).TKDate
                    InsertEmployeeVacationFromAttendanceSheet(STManager, TKManager, MainSetup, Employee, _
                                                              TKDailyRecords(I).VacationTypeCode, StartDate, EndDate, _
                                                              DocumentNumber, PostingID, UserID, EmployeeAddedVacations, Commit)
                    StartDate = TKDailyRecords(I + 1).TKDate
                    EndDate = TKDailyRecords(I + 1).TKDate

                End If
            Else
                'If Last Record Then Save Vacation Record For The Previous Days
                EndDate = TKDailyRecords(I).TKDate
                ' The last record always closes the current run, so each record falls into exactly
                ' one inserted vacation.
                InsertEmployeeVacationFromAttendanceSheet(STManager, TKManager, MainSetup, Employee, _
                                                         TKDailyRecords(I).VacationTypeCode, StartDate, EndDate, _
                                                            DocumentNumber, PostingID, UserID, EmployeeAddedVacations, Commit)
            End If


            ' Every record is marked posted, whichever branch ran.
            PostTKDailySheet(TKDailyRecords(I), PostingID)

        Next

        ' Balance checks run per vacation type on the accumulated totals, which include anything
        ' already in the dictionary when the caller passed it in. They run after all vacations
        ' were added and all records marked, so a thrown exception leaves those in-memory changes
        ' for the caller to handle.
        For Each VacationDict As KeyValuePair(Of VacationType, Decimal) In EmployeeAddedVacations
            If Not ValidBalanceForEmployee(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, _
                                   VacationDict.Key, EmployeeAddedVacations(VacationDict.Key)) Then
                Throw New ExceedCurrentBalanceException(Employee.EmployeeNumber)
            End If
            TotalVacationDays += VacationDict.Value
        Next


        ' The month-days check uses the summed days of all types together with StartDate, which at
        ' this point is the start of the last run.
        If VacationExceedMonthDays(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, TotalVacationDays, _
                                   StartDate) Then
            Throw New VacationExceedsMonthDaysException(Employee.EmployeeNumber)
        End If

    End Sub


    ''' <summary>
    ''' Builds one debit vacation for a run and adds it to the employee's vacation collection, then
    ''' adds its day count to the per-type total used by the later balance checks.
    ''' </summary>
    Private Sub InsertEmployeeVacationFromAttendanceSheet(ByVal STManager As IST, ByVal TKManager As ITK, ByVal MainSetup As MainSetup, _
                                                              ByVal Employee As Employee, ByVal VacationTypeCode As String, _
                                                              ByVal StartDate As Date, ByVal EndDate As Date, _
                                                              ByVal DocumentNumber As String, ByVal PostingID As Integer, ByVal UserID As Integer, _
                                                              ByRef EmployeeAddedVacations As Dictionary(Of VacationType, Decimal), ByVal Commit As Boolean)


        Dim EmployeeVacation As New EmployeeVacation

        EmployeeVacation.ClusterCode = Employee.ClusterCode
        EmployeeVacation.PropertyCode = Employee.PropertyCode
        EmployeeVacation.EmployeeNumber = Employee.EmployeeNumber
        ' The day count comes from GetActualVacationDays, using the main setup's month-day mode,
        ' off-day accrual and overpayment settings. It is stored negated as a debit, e.g. 3 days
        ' is stored as -3 while the dictionary receives 3.
        Dim VacationDays As Decimal = -1 * GetActualVacationDays( _
                                                      STManager, _
                                                      TKManager, Employee, _
                                                      VacationTypeCode, StartDate, EndDate, _
                                                      MainSetup.MonthDaysModeCode, _
                                                      MainSetup.AccruedVacationOnOffDaysPaid, _
                                                      MainSetup.AdjustForSalaryOverpayment)


        EmployeeVacation.VacationDays = VacationDays
        EmployeeVacation.VacationTypeCode = VacationTypeCode

        ' The vacation is marked as coming from timekeeping, unposted, not a credit, with
        ' adjustment flag N and no pay month yet; TKPostingID links it to the posting that created
        ' it.
        EmployeeVacation.AddedBySystem = False
        EmployeeVacation.AddedByTK = True

        EmployeeVacation.Posted = False
        EmployeeVacation.PayMonth = Nothing
        EmployeeVacation.Credit = False
        EmployeeVacation.AdjustmentFlag = "N"
        EmployeeVacation.StartDate = StartDate
        EmployeeVacation.EndDate = EndDate
        EmployeeVacation.DocumentNumber = DocumentNumber
        EmployeeVacation.VacationDescription = "Added by TK"
        EmployeeVacation.TKPostingID = PostingID
        Employee.EmployeeVacations.Add(EmployeeVacation)

        Dim VacationType As VacationType = STManager.GetVacationType(Employee.ClusterCode, _
                                                                     Employee.PropertyCode, _
                                                                     VacationTypeCode)
        ' Totals accumulate as positive days per VacationType key, e.g. runs of 3 and 2 days give
        ' 5 when the lookup returns the same key both times.
        If EmployeeAddedVacations.ContainsKey(VacationType) Then
            EmployeeAddedVacations(VacationType) += Math.Abs(VacationDays)
        Else
            EmployeeAddedVacations.Add(VacationType, Math.Abs(VacationDays))
        End If

    End Sub

    ''' <summary>
    ''' Writes the posting header that daily records and vacations reference through PostingID;
    ''' PostedOn takes the local time from Now.
    ''' </summary>
    Private Sub InsertTKPosting(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, _
                                ByVal PostingID As Integer, ByVal UserID As Integer, ByVal Commit As Boolean)
        Dim TKPostingPersist = New Raldano.Bayan.Persistence.DBContext.TKPostingPrst(DataContext)

        Dim TKPosting As New TKPosting
        TKPosting.ClusterCode = ClusterCode
        TKPosting.PropertyCode = PropertyCode
        TKPosting.TKPostingID = PostingID
        TKPosting.PostedOn = Now
        TKPosting.PostedBy = UserID

        ' The pay month is recorded only when a payroll month exists for it; otherwise the header
        ' is left without a pay month.
        If GetST.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth) IsNot Nothing Then
            TKPosting.PayMonth = PayMonth
        Else
            TKPosting.PayMonth = Nothing
        End If


        ' Commit is passed through, so this flag decides whether the insert is saved at once.
        TKPostingPersist.Insert(TKPosting, Commit)

    End Sub

#End Region

    ''' <summary>
    ''' Applies a credit sheet that maps dates to vacation type codes. Runs of consecutive dates
    ''' with the same code become credit vacations, and dates mapped to Nothing remove the credit
    ''' vacation at that date. Entries are read by position, so the dictionary must hold its dates
    ''' in ascending order.
    ''' </summary>
    Public Sub SaveCreditVacationSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                          ByVal PayMonth As String, _
                                          ByVal StartDate As DateTime, ByVal EndDate As DateTime, _
                                          ByVal EmployeeNumber As String, _
                                          ByVal CreditSheet As Dictionary(Of Date, String), _
                                          ByVal UserID As Integer, ByVal Commit As Boolean) Implements Interfaces.HR.IHR.SaveCreditVacationSheet

        Dim STManager = GetST()

        Dim VacationCount As Integer
        Dim VacationTypeCode As String
        Dim PayrollMonth As Raldano.Bayan.Entities.PayrollMonth
        Dim FromMonth As Integer
        Dim StartVacationDate As DateTime
        Dim EndVacationDate As DateTime

        Dim CreditEmployeeVacation As New Raldano.Bayan.Entities.EmployeeVacation

        Dim Employee As Raldano.Bayan.Entities.Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

        VacationCount = CreditSheet.Count

        Dim CreditCounter As Integer = 1

        With Me
            ' The first entry's date opens the first run.
            StartVacationDate = CreditSheet.Keys(0).Date
        End With

        With Me
            For CreditIndex As Integer = 0 To CreditSheet.Count - 1

                ' A code marks a credit day; Nothing marks a date whose existing credit is to be
                ' removed.
                If CreditSheet.Values.ElementAtOrDefault(CreditIndex) IsNot Nothing Then

                    ' in this case it's a vacation with a vacation type
                    If CreditIndex <> (VacationCount - 1) Then

                        ' Despite its name, FromMonth holds the day gap to the next entry.
                        FromMonth = DateDiff(DateInterval.Day, CreditSheet.Keys.ElementAtOrDefault(CreditIndex).Date, _
                            CreditSheet.Keys.ElementAtOrDefault(CreditIndex + 1).Date)

                        ' The same code on the next calendar day extends the run without saving
                        ' anything yet, e.g. entries for the 10th, 11th and 12th with code X reach
                        ' the last one with CreditCounter at 3.
                        If FromMonth = 1 _
                        AndAlso CreditSheet.Values.ElementAtOrDefault(CreditIndex) = CreditSheet.Values.ElementAtOrDefault(CreditIndex + 1) Then
                            CreditCounter += 1
                            Continue For
                        End If
                    End If

                    ' The run closes at this date.
                    EndVacationDate = CreditSheet.Keys.ElementAtOrDefault(CreditIndex)
                    Dim VacationType As Raldano.Bayan.Entities.VacationType = STManager.GetVacationType(ClusterCode, PropertyCode, CreditSheet.Values.ElementAtOrDefault(CreditIndex))
                    VacationTypeCode = VacationType.VacationTypeCode

                    Dim WorkingCreditVacation As New Raldano.Bayan.Entities.EmployeeVacation

                    WorkingCreditVacation.ClusterCode = ClusterCode
                    WorkingCreditVacation.PropertyCode = PropertyCode
                    WorkingCreditVacation.EmployeeNumber = EmployeeNumber
                    WorkingCreditVacation.StartDate = StartVacationDate
                    WorkingCreditVacation.EndDate = CreditSheet.Keys.ElementAtOrDefault(CreditIndex)

                    ' Credit days are the run length times the type's CreditFactor, e.g. 3 days
                    ' with factor 1.5 give 4.5.
                    WorkingCreditVacation.VacationDays = CDec(CreditCounter) * VacationType.CreditFactor
                    WorkingCreditVacation.AdjustmentFlag = "D"
                    WorkingCreditVacation.Credit = True
                    WorkingCreditVacation.VacationTypeCode = VacationTypeCode
                    WorkingCreditVacation.AddedBySystem = False
                    WorkingCreditVacation.AddedByTK = False
                    WorkingCreditVacation.Posted = False
                    WorkingCreditVacation.PayMonth = Nothing

                    CreditEmployeeVacation = WorkingCreditVacation

                    ' A non-credit vacation of the same type ending the day before the run is
                    ' absorbed: the new record takes its start, days become the inclusive span,
                    ' and the old record is removed. E.g. an existing 1–2 and a run of 3–5 give
                    ' 1–5 with 5 days, which replaces the factor-based count.
                    Dim CreditVac As Raldano.Bayan.Entities.EmployeeVacation = Employee.EmployeeVacations.Where(Function(A) A.Credit = False AndAlso A.EndDate.HasValue AndAlso A.VacationTypeCode = VacationTypeCode AndAlso A.EndDate.Value.Date = StartVacationDate.AddDays(-1).Date).FirstOrDefault

                    If CreditVac IsNot Nothing Then

                        CreditEmployeeVacation.StartDate = CreditVac.StartDate
                        CreditEmployeeVacation.VacationDays = DateDiff(DateInterval.Day, CreditEmployeeVacation.StartDate, CreditEmployeeVacation.EndDate.Value) + 1
                        Employee.EmployeeVacations.Remove(CreditVac)
                    End If

                    ' Likewise, a non-credit vacation of the same type starting the day after the
                    ' run extends the end and is removed; the span is measured from the possibly
                    ' extended start.
                    Dim DebitVac As Raldano.Bayan.Entities.EmployeeVacation = Employee.EmployeeVacations.Where(Function(A) A.Credit = False AndAlso A.StartDate.Date = EndVacationDate.AddDays(1).Date AndAlso A.VacationTypeCode = VacationTypeCode).FirstOrDefault


                    If DebitVac IsNot Nothing Then

                        CreditEmployeeVacation.EndDate = DebitVac.EndDate
                        CreditEmployeeVacation.VacationDays = DateDiff(DateInterval.Day, CreditEmployeeVacation.StartDate, CreditEmployeeVacation.EndDate.Value) + 1

                        Employee.EmployeeVacations.Remove(DebitVac)
                    End If


                    ' A credit of the same type already starting on the same date blocks the
                    ' insert, so resubmitting the same sheet adds no duplicate.
                    If Not Employee.EmployeeVacations.Any(Function(A) A.Credit = True AndAlso A.VacationTypeCode = VacationTypeCode AndAlso A.StartDate.Date = CreditEmployeeVacation.StartDate.Date) Then

                        ValidateInsertEmployeeVacation(Employee, CreditEmployeeVacation, UserID, False, "Timekeeping")

                        Employee.EmployeeVacations.Add(CreditEmployeeVacation)

                        ' The attendance adjustment uses the run's own start and end dates, not
                        ' the dates widened by absorbed records.
                        HandleOffDaysAndPublicDaysAttendance(ClusterCode, PropertyCode, EmployeeNumber, StartVacationDate, CreditSheet.Keys.ElementAtOrDefault(CreditIndex), False)
                    End If

                    ' Resets for the next run, which starts at the following entry when there is
                    ' one.
                    CreditCounter = 1

                    If CreditIndex <> (VacationCount - 1) Then

                        StartVacationDate = CreditSheet.Keys.ElementAtOrDefault(CreditIndex + 1)
                    End If
                Else

                    ' For removal, the code first looks for a credit starting on this date, then
                    ' for one that started earlier and ends on it.
                    CreditEmployeeVacation = Employee.EmployeeVacations.Where(Function(A) A.Credit = True AndAlso A.StartDate.Date = CreditSheet.Keys(CreditIndex).Date).FirstOrDefault


                    If CreditEmployeeVacation Is Nothing Then

                        CreditEmployeeVacation = Employee.EmployeeVacations.Where(Function(A) A.Credit = True AndAlso A.StartDate.Date < CreditSheet.Keys(CreditIndex).Date AndAlso A.EndDate.Value.Date = CreditSheet.Keys(CreditIndex).Date).FirstOrDefault
                    End If


                    If CreditEmployeeVacation IsNot Nothing Then

                        ' The matched credit is retracted with code CR, the attendance sheet is
                        ' updated for the deleted off-day credit at this date, and the vacation is
                        ' then deleted through validation.
                        RetractVacations(ClusterCode, PropertyCode, EmployeeNumber, CreditSheet.Keys(CreditIndex), CreditEmployeeVacation.StartDate, CreditEmployeeVacation.EndDate, False, "CR")
                        GetTK.UpdateEmployeeAttendanceSheetForDeleteingCreditVacationOnOffDay(CreditEmployeeVacation.ClusterCode, CreditEmployeeVacation.PropertyCode, CreditEmployeeVacation.EmployeeNumber, CreditSheet.Keys(CreditIndex), False)
                        ValidateDeleteEmployeeVacation(CreditEmployeeVacation, UserID, False, "Timekeeping")
                    End If


                    ' A removal date also restarts the run at the next entry, so a run never spans
                    ' a Nothing entry.
                    If CreditIndex <> (VacationCount - 1) Then

                        StartVacationDate = CreditSheet.Keys.ElementAtOrDefault(CreditIndex + 1)
                    End If
                End If
            Next
        End With


        ' Balances are recalculated against the current payroll month, not against the PayMonth
        ' parameter.
        PayrollMonth = STManager.GetCurrentPayrollMonth(ClusterCode, PropertyCode)

        CalculateEmployeeVacationCurrentBalances(Employee, PayrollMonth, False)

        ' Nothing is saved when Commit is False; the caller must then save the DataContext.
        If Commit Then 'Is To Be Commited

            DataContext.SaveChanges()

        End If


    End Sub

#End Region

End Class
End Namespace
