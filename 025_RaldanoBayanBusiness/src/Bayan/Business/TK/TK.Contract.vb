Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Entities.Extensions.Views.Attendance.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.TK

    ''' <summary>
    ''' The parts of the TK service: its constructors,
    ''' the ST helper it reaches through GetST(), and the ITK members that HR, PR and TK itself call.
    ''' </summary>
    Partial Public Class TK

        ''' <summary>
        ''' Numbering starts at 1, so Attendance is 2 and Break is 3.
        ''' </summary>
        Public Enum AttendanceMode
            NotInShift = 1
            Attendance
            Break
        End Enum

        ''' <summary>
        ''' Builds the context from a connection string through BusinessManagerBase. Use the other
        ''' constructor when the work must be saved together with a caller's changes.
        ''' </summary>
        Public Sub New(pmEFConnStr As String)
            MyBase.New(pmEFConnStr)
        End Sub

        ''' <summary>
        ''' Reuses the caller's context. Entities loaded here are then tracked by it, and the
        ''' caller's SaveChanges also saves this service's changes.
        ''' </summary>
        Public Sub New(pmDataContext As EntityFramework.BayanEntities)
            MyBase.New(pmDataContext)
        End Sub

        ''' <summary>
        ''' The ST works on the same DataContext, so what it loads or adds is also saved by
        ''' SaveChanges here.
        ''' </summary>
        Private Function GetST() As Interfaces.ST.IST
            ' Each call builds a new ST on this instance's DataContext.
            Return New ST.ST(DataContext)
        End Function

        ''' <summary>
        ''' Commits every pending change on the shared context. This includes changes queued with
        ''' Commit False by the methods below and by any ST built through GetST.
        ''' </summary>
        Public Sub SaveChanges() Implements ITK.SaveChanges
            DataContext.SaveChanges()
        End Sub

#Region "Daily sheet"

        ''' <summary>
        ''' The base query for one employee's sheets. Callers compose further Where, Any or Max
        ''' clauses onto this IQueryable.
        ''' </summary>
        Private Function GetEmployeeAttendanceSheet(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of TKDailySheet)
            Return New TKDailySheetPrst(DataContext).GetAll.Where(Function(Sheet) Sheet.ClusterCode = ClusterCode AndAlso Sheet.PropertyCode = PropertyCode AndAlso Sheet.EmployeeNumber = EmployeeNumber)
        End Function

        ''' <summary>
        ''' TKDate is compared with DatePrm exactly. If DatePrm carries a time part, it matches only
        ''' a sheet stored with that same time. With no match, the result is Nothing.
        ''' </summary>
        Public Function GetTKDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal DatePrm As Date) As TKDailySheet Implements ITK.GetTKDailySheet
            Return GetEmployeeAttendanceSheet(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(Sheet) Sheet.TKDate = DatePrm).FirstOrDefault
        End Function

        ''' <summary>
        ''' The property's attendance days from FromDate to ToDate, both included.
        ''' </summary>
        Public Function GetTKDailySheetByPeriod(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FromDate As Date, ByVal ToDate As Date) As IQueryable(Of Entities.TKDailySheet) Implements ITK.GetTKDailySheetByPeriod
            ' Both bounds compare full date values. If ToDate has a time part, sheets on that day
            ' count only up to that time.
            Return New TKDailySheetPrst(DataContext).GetAll.Where(Function(Sheet) Sheet.ClusterCode = ClusterCode AndAlso Sheet.PropertyCode = PropertyCode AndAlso Sheet.TKDate >= FromDate AndAlso Sheet.TKDate <= ToDate)
        End Function

        Public Function GetEmployeeAttendanceSheetByDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TargetDate As Date) As TKDailySheet Implements ITK.GetEmployeeAttendanceSheetByDate
            ' The first sheet of the date, or Nothing if the employee has none.
            Return GetEmployeeAttendanceSheet(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(Sheet) Sheet.TKDate = TargetDate).FirstOrDefault
        End Function

        ''' <summary>
        ''' The range is inclusive. When StartDate is after EndDate, no sheet can match, and the
        ''' result is False.
        ''' </summary>
        Public Function AttendancePeriodIsApproved(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal StartDate As Date, ByVal EndDate As Date) As Boolean Implements ITK.AttendancePeriodIsApproved
            ' One approved or posted day in the inclusive range is enough.
            Return GetEmployeeAttendanceSheet(ClusterCode, PropertyCode, EmployeeNumber).Any(Function(Sheet) Sheet.TKDate >= StartDate AndAlso Sheet.TKDate <= EndDate AndAlso (Sheet.Approved = True OrElse Sheet.Posted = True))
        End Function

        ''' <summary>
        ''' The test is for Nothing only. A sheet whose vacation type is an empty string therefore
        ''' counts as carrying a vacation and is skipped.
        ''' </summary>
        Public Function AttendancePeriodIsApprovedWithoutVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal StartDate As Date, ByVal EndDate As Date) As Boolean Implements ITK.AttendancePeriodIsApprovedWithoutVacation
            ' As AttendancePeriodIsApproved, counting only days that carry no vacation type.
            Return GetEmployeeAttendanceSheet(ClusterCode, PropertyCode, EmployeeNumber).Any(Function(Sheet) Sheet.TKDate >= StartDate AndAlso Sheet.TKDate <= EndDate AndAlso Sheet.VacationTypeCode Is Nothing AndAlso (Sheet.Approved = True OrElse Sheet.Posted = True))
        End Function

        Public Function GetAttendanceSheetForPosting(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As IQueryable(Of TKDailySheet) Implements ITK.GetAttendanceSheetForPosting
            ' The approved days of the period, posted or not: HR posts their attendance, and the overtime
            ' of those whose attendance is posted (PostOvertimeSheetDayByDay keeps only these).
            Return New TKDailySheetPrst(DataContext).GetAll.Where(Function(Sheet) Sheet.ClusterCode = ClusterCode AndAlso Sheet.PropertyCode = PropertyCode AndAlso Sheet.TKDate >= StartDate AndAlso Sheet.TKDate <= EndDate AndAlso
                                                                      Sheet.Approved = True)
        End Function

        Public Function GetAttendanceSheetForUnPosting(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As IQueryable(Of TKDailySheet) Implements ITK.GetAttendanceSheetForUnPosting
            ' The posted days of the period are the ones that can be taken back.
            Return New TKDailySheetPrst(DataContext).GetAll.Where(Function(Sheet) Sheet.ClusterCode = ClusterCode AndAlso Sheet.PropertyCode = PropertyCode AndAlso Sheet.TKDate >= StartDate AndAlso Sheet.TKDate <= EndDate AndAlso Sheet.Posted = True)
        End Function

        Private Sub UpdateEmployeeAttendaceSheet(Record As TKDailySheet, Commit As Boolean)
            Call New TKDailySheetPrst(DataContext).Update(Record, Commit)
        End Sub

        ''' <summary>
        ''' Returns without doing anything when the employee has no sheet for TargetDate, so this
        ''' method never creates a sheet. The code is stored exactly as passed, even when it is
        ''' blank.
        ''' </summary>
        Public Sub UpdateEmployeeAttendanceSheetVacationType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TargetDate As Date, ByVal VacationTypeCode As String, ByVal UserID As Integer, ByVal Commit As Boolean) Implements ITK.UpdateEmployeeAttendanceSheetVacationType
            Dim Record = GetEmployeeAttendanceSheetByDate(ClusterCode, PropertyCode, EmployeeNumber, TargetDate)
            If Record Is Nothing Then Return
            ' A new vacation type makes every computed hour figure stale.
            Record.VacationTypeCode = VacationTypeCode
            Record.ApprovedHours = Nothing
            Record.DeductedHours = Nothing
            Record.ExtraHours = Nothing
            Record.LateArrivalHours = Nothing
            Record.SkipHours = Nothing
            Record.EarlyDepartureHours = Nothing
            Record.EarlyArrivalHours = Nothing
            Record.ExtendedHours = Nothing
            Record.LateDepartureHours = Nothing
            Record.PreshiftHours = Nothing
            Record.PostshiftHours = Nothing
            ' A blank or whitespace-only code clears the vacation and reopens the day as
            ' unapproved and unposted. Any other code marks the day as HR vacation, approved by
            ' UserID at the current time, and posted at once.
            If String.IsNullOrWhiteSpace(VacationTypeCode) Then
                Record.VacationAddedByHR = False
                Record.Approved = False
                Record.ApprovedBy = Nothing
                Record.ApprovedOn = Nothing
                Record.Posted = False
            Else
                Record.VacationAddedByHR = True
                Record.Approved = True
                Record.ApprovedBy = UserID
                Record.ApprovedOn = Now
                Record.Posted = True
            End If
            ' Commit is passed through unchanged. When it is False, the change waits for a later
            ' SaveChanges on the shared context.
            UpdateEmployeeAttendaceSheet(Record, Commit)
        End Sub

        ''' <summary>
        ''' On a day that is neither a public holiday nor a scheduled off day for the employee, the
        ''' call has no effect.
        ''' </summary>
        Public Sub UpdateEmployeeAttendanceSheetForAddingCreditVacationOnOffDay(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date, Commit As Boolean) Implements ITK.UpdateEmployeeAttendanceSheetForAddingCreditVacationOnOffDay
            ' Credit vacation changes the sheet only on a public holiday or a scheduled off day.
            If PublicHolidayExists(ClusterCode, PropertyCode, TargetDate) OrElse EmployeeHasScheduledOffDay(ClusterCode, PropertyCode, EmployeeNumber, TargetDate) Then
                ' The pay month that holds TargetDate comes from ST. SetAttendenceSheetProperities
                ' is then applied to the one-day range TargetDate to TargetDate in that month.
                Dim PayMonth = GetST().GetFakePayrollMonth(ClusterCode, PropertyCode, TargetDate).PayMonth
                SetAttendenceSheetProperities(ClusterCode, PropertyCode, PayMonth, TargetDate, TargetDate, EmployeeNumber, Nothing, Commit)
            End If
        End Sub

        ''' <summary>
        ''' Mirrors the adding method. On a working day it returns at once.
        ''' </summary>
        Public Sub UpdateEmployeeAttendanceSheetForDeleteingCreditVacationOnOffDay(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date, Commit As Boolean) Implements ITK.UpdateEmployeeAttendanceSheetForDeleteingCreditVacationOnOffDay
            If Not (PublicHolidayExists(ClusterCode, PropertyCode, TargetDate) OrElse EmployeeHasScheduledOffDay(ClusterCode, PropertyCode, EmployeeNumber, TargetDate)) Then Return
            Dim Record = GetTKDailySheet(ClusterCode, PropertyCode, EmployeeNumber, TargetDate)
            ' An approved or posted day is left as it is.
            If Record Is Nothing OrElse Record.Approved = True OrElse Record.Posted = True Then Return
            ' Only the deviation figures are cleared. ApprovedHours, PreshiftHours and
            ' PostshiftHours keep their values, and vacation, approval and posting fields are not
            ' touched.
            Record.LateArrivalHours = Nothing
            Record.SkipHours = Nothing
            Record.EarlyDepartureHours = Nothing
            Record.EarlyArrivalHours = Nothing
            Record.ExtendedHours = Nothing
            Record.LateDepartureHours = Nothing
            Record.DeductedHours = Nothing
            ' Without the credit vacation the approved hours of the off day are extra hours again.
            Record.ExtraHours = Record.ApprovedHours
            UpdateEmployeeAttendaceSheet(Record, Commit)
        End Sub

        ''' <summary>
        ''' Only employee numbers are loaded. Each employee is filled with Commit False, and a
        ''' single SaveChanges at the end writes them all. Archived employees are included only when
        ''' IncludeArchived is True.
        ''' </summary>
        Public Sub PopulateDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FromPayMonth As String, ByVal ToPaylMonth As String, ByVal IncludeArchived As Boolean) Implements ITK.PopulateDailySheet
            Dim Employees = New EmployeePrst(DataContext).GetAll.Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso (IncludeArchived OrElse E.Archived = False)).Select(Function(E) E.EmployeeNumber).ToList
            For Each EmployeeNumber In Employees
                PopulateDailySheetByEmployeeNumber(ClusterCode, PropertyCode, EmployeeNumber, FromPayMonth, ToPaylMonth, False)
            Next
            SaveChanges()
        End Sub

        ''' <summary>
        ''' Passes Commit True, while PopulateDailySheet passes False for each employee and saves
        ''' once at the end.
        ''' </summary>
        Public Sub PopulateDailySheetByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal FromPayMonth As String, ByVal ToPayMonth As String) Implements ITK.PopulateDailySheetByEmployeeNumber
            PopulateDailySheetByEmployeeNumber(ClusterCode, PropertyCode, EmployeeNumber, FromPayMonth, ToPayMonth, True)
        End Sub

        ''' <summary>
        ''' Adds the employee's missing daily sheets from the start of the first pay month to the end of
        ''' the last one: days already on the sheet are kept, the rest are built by
        ''' PopulateDailySheetByEmployee with the employee's off days and vacations.
        ''' </summary>
        Private Sub PopulateDailySheetByEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, FromPayMonth As String, ToPayMonth As String, Commit As Boolean)
            Dim FromPayrollMonth = GetPayrollMonthWithUnsaved(ClusterCode, PropertyCode, FromPayMonth)
            Dim ToPayrollMonth = GetPayrollMonthWithUnsaved(ClusterCode, PropertyCode, ToPayMonth)
            Dim Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            ' If the employee or either pay month is missing, the call ends silently and adds no
            ' sheets.
            If Employee Is Nothing OrElse FromPayrollMonth Is Nothing OrElse ToPayrollMonth Is Nothing Then Return
            Dim StartDate As Date = FromPayrollMonth.StartDate.Date
            Dim EndDate As Date = ToPayrollMonth.EndDate.Date
            ' Only the latest sheet in the range matters, because filling resumes on the day after
            ' it and earlier gaps stay unfilled. For example, a 1 to 30 range with sheets up to
            ' day 12 restarts at day 13. The cast to Date? makes Max give Nothing on an empty
            ' range instead of throwing.
            Dim LastSheetDate = GetEmployeeAttendanceSheet(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(Sheet) Sheet.TKDate >= StartDate AndAlso Sheet.TKDate <= EndDate).Select(Function(Sheet) CType(Sheet.TKDate, Date?)).Max()
            If LastSheetDate.HasValue Then StartDate = LastSheetDate.Value.AddDays(1)
            ' When sheets already reach EndDate, there is nothing left to build.
            If StartDate > EndDate Then Return
            Dim Setup = GetST().GetAttendanceSetup(ClusterCode, PropertyCode)
            ' A missing setup gives no off-day code and leaves MonthlyAutoCredit False.
            Dim OffdayVacationTypeCode As String = If(Setup Is Nothing, Nothing, Setup.OffdayVacationTypeCode)
            Dim MonthlyAutoCredit As Boolean = Setup IsNot Nothing AndAlso Setup.OffDayVacationType IsNot Nothing AndAlso Setup.OffDayVacationType.MonthlyAutoCredit
            ' Off days are worked out only for the days that are still to be built, from the
            ' resumed StartDate onward.
            Dim OffDays = GetEmployeeScheduledOffDaysOnPeriod(Employee, StartDate, EndDate)
            ' Credit vacations are left out. Only vacations with Credit False reach
            ' PopulateDailySheetByEmployee.
            Dim EmployeeVacations = New EmployeeVacationPrst(DataContext).GetAll.Where(Function(V) V.ClusterCode = ClusterCode AndAlso V.PropertyCode = PropertyCode AndAlso V.EmployeeNumber = EmployeeNumber AndAlso V.Credit = False)
            PopulateDailySheetByEmployee(Employee, OffDays, StartDate, EndDate, MonthlyAutoCredit, OffdayVacationTypeCode, EmployeeVacations, Commit)
        End Sub

        ''' <summary>
        ''' The pay month, also when it is only added to the context and not saved yet (the month
        ''' closure opens the next month and fills its daily sheet before its one save).
        ''' </summary>
        Private Function GetPayrollMonthWithUnsaved(ClusterCode As String, PropertyCode As String, PayMonth As String) As PayrollMonth
            ' Local searches only the entities the context already tracks, including added ones,
            ' without querying the store. If falls back to ST's stored month only when nothing
            ' local matches.
            Dim Unsaved = DataContext.PayrollMonths.Local.FirstOrDefault(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode AndAlso M.PayMonth = PayMonth)
            Return If(Unsaved, GetST().GetPayrollMonth(ClusterCode, PropertyCode, PayMonth))
        End Function

#End Region

#Region "Off days and shifts"

        Public Function GetEmployeeScheduledOffDaysOnPeriod(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PeriodStartDate As Date, ByVal PeriodEndDate As Date) As List(Of Date) Implements ITK.GetEmployeeScheduledOffDaysOnPeriod
            ' Looks up the employee by its keys and hands it to the Employee overload.
            Return GetEmployeeScheduledOffDaysOnPeriod(GetEmployee(ClusterCode, PropertyCode, EmployeeNumber), PeriodStartDate, PeriodEndDate)
        End Function

        ''' <summary>
        ''' Each date of the inclusive period that is an off day for the employee: a day whose sheet
        ''' carries the scheduled off-day code, else a default off day of the employee or the default
        ''' shift. A reversed range gives an empty list.
        ''' </summary>
        Public Function GetEmployeeScheduledOffDaysOnPeriod(ByVal Employee As Employee, ByVal PeriodStartDate As Date, ByVal PeriodEndDate As Date) As List(Of Date) Implements ITK.GetEmployeeScheduledOffDaysOnPeriod
            Dim Result As New List(Of Date)
            ' A reversed range returns the empty list before any setup or sheet is read.
            If PeriodStartDate > PeriodEndDate Then Return Result
            Dim Setup = GetST().GetAttendanceSetup(Employee.ClusterCode, Employee.PropertyCode)
            Dim OffdayVacationTypeCode As String = If(Setup Is Nothing, Nothing, Setup.OffdayVacationTypeCode)
            ' The period's sheets are loaded once and then matched to each day in memory.
            Dim Sheets = GetEmployeeAttendanceSheet(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).Where(Function(Sheet) Sheet.TKDate >= PeriodStartDate AndAlso Sheet.TKDate <= PeriodEndDate).ToList
            ' The default shift is fetched only when the employee has a default shift code.
            ' Otherwise Shift is Nothing and goes to EmployeeHasDefaultOffDay as Nothing.
            Dim Shift = If(String.IsNullOrEmpty(Employee.DefaultShiftCode), Nothing, GetST().GetShift(Employee.ClusterCode, Employee.PropertyCode, Employee.DefaultShiftCode))
            ' Both dates drop their time with .Date first. Days then counts whole days, so a range
            ' from the 1st to the 3rd runs the counter 0 to 2, which is three days.
            For DateCounter As Integer = 0 To PeriodEndDate.Date.Subtract(PeriodStartDate.Date).Days
                Dim CurrentDate As Date = PeriodStartDate.Date.AddDays(DateCounter)
                Dim Sheet = Sheets.FirstOrDefault(Function(S) S.TKDate.Date = CurrentDate)
                ' When a sheet exists, it alone decides the day. A sheet with any other scheduled
                ' code makes a working day, even if the default pattern would give an off day.
                If Sheet IsNot Nothing AndAlso OffdayVacationTypeCode IsNot Nothing AndAlso Sheet.ScheduledVacationTypeCode = OffdayVacationTypeCode Then
                    Result.Add(CurrentDate)
                ElseIf Sheet Is Nothing AndAlso EmployeeHasDefaultOffDay(Employee, Shift, CurrentDate) Then
                    Result.Add(CurrentDate)
                End If
            Next
            Return Result
        End Function

        Public Function GetEmployeeScheduledOffDaysCountOnPeriod(ByVal Employee As Employee, ByVal PeriodStartDate As Date, ByVal PeriodEndDate As Date) As Integer Implements ITK.GetEmployeeScheduledOffDaysCountOnPeriod
            ' Counts through the full list, so the number follows the same sheet-first rules.
            Return GetEmployeeScheduledOffDaysOnPeriod(Employee, PeriodStartDate, PeriodEndDate).Count
        End Function

        Public Function EmployeeHasScheduledOffDay(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TargetDate As Date) As Boolean Implements ITK.EmployeeHasScheduledOffDay
            Return EmployeeHasScheduledOffDay(GetEmployee(ClusterCode, PropertyCode, EmployeeNumber), TargetDate)
        End Function

        Public Function EmployeeHasScheduledOffDay(ByVal Employee As Employee, ByVal TargetDate As Date) As Boolean Implements ITK.EmployeeHasScheduledOffDay
            ' Runs the period function over a one-day range. The day is an off day when that list
            ' has an entry.
            Return GetEmployeeScheduledOffDaysOnPeriod(Employee, TargetDate, TargetDate).Count > 0
        End Function

        ''' <summary>
        ''' The shift on the employee's sheet for the date, else the employee's default shift.
        ''' </summary>
        Public Function GetEmployeeScheduledShift(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TargetDate As Date) As TKShift Implements ITK.GetEmployeeScheduledShift
            Dim Sheet = GetEmployeeAttendanceSheetByDate(ClusterCode, PropertyCode, EmployeeNumber, TargetDate)
            ' A sheet whose ShiftCode is empty also falls back to the employee's default shift.
            Dim ShiftCode As String = If(Sheet IsNot Nothing AndAlso Not String.IsNullOrEmpty(Sheet.ShiftCode), Sheet.ShiftCode, GetEmployee(ClusterCode, PropertyCode, EmployeeNumber).DefaultShiftCode)
            ' With no code on the sheet and no default code, the result is Nothing, and ST is not
            ' asked.
            If String.IsNullOrEmpty(ShiftCode) Then Return Nothing
            Return GetST().GetShift(ClusterCode, PropertyCode, ShiftCode)
        End Function

#End Region

#Region "Selection arrays"

        ''' <summary>
        ''' SessionID limits the rows to one selection session. The query is returned unexecuted, so
        ''' callers can filter further.
        ''' </summary>
        Public Function GetAllowancesArrays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of AllowancesArray) Implements ITK.GetAllowancesArrays
            Dim Persistor As New AllowancesArrayPrst(DataContext)
            Return From i In Persistor.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.SessionID = SessionID
        End Function

        Public Sub DeleteVacationTypeArray(ByVal VacationTypesArray As VacationTypesArray, Optional ByVal Commit As Boolean = False) Implements ITK.DeleteVacationTypeArray
            Dim Persistor As New VacationTypesArrayPrst(DataContext)
            ' The row is read again from this context by its four key fields, so Delete gets the
            ' tracked object rather than the argument. SingleOrDefault throws if more than one row
            ' matches those fields.
            Dim Stored = (From i In Persistor.GetAll Where i.ClusterCode = VacationTypesArray.ClusterCode AndAlso i.PropertyCode = VacationTypesArray.PropertyCode AndAlso i.VacationTypeCode = VacationTypesArray.VacationTypeCode AndAlso i.SessionID = VacationTypesArray.SessionID).SingleOrDefault
            Persistor.Delete(Stored, Commit)
        End Sub

#End Region

    End Class

End Namespace
