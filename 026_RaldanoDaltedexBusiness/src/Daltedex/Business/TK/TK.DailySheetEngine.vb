Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.TK

    ''' <summary>
    ''' The two steps of the daily-sheet recalculation that SetAttendenceSheetProperities drives:
    ''' loading what the period's sheets read (SetCommonVeriables),
    ''' and recalculating one sheet (UpdateEmployeeDailySheet) with the rule steps of
    ''' TK.DeductionRules (rule objects, tolerances, departure, pre- and post-shift hours, deducted hours).
    ''' </summary>
    Partial Public Class TK

        ''' <summary>
        ''' The rule codes TK.DeductionRules looks the discrepancy and extra-hours rules up by, by discrepancy
        ''' type (the numbers of the Bayan line's Constants.DiscrepancyTypes).
        ''' </summary>
        Private Shared ReadOnly DiscrepancyRuleCodes As New Dictionary(Of Integer, String) From {
            {1, "LATEARRIVAL"}, {2, "EARLYDEPARTURE"}, {3, "SKIPS"}, {4, "SUBTRACTIVE"}}
        Private Shared ReadOnly ExtraHoursRuleCodes As New Dictionary(Of Integer, String) From {
            {5, "EARLYARRIVAL"}, {6, "LATEDEPARTURE"}, {7, "EXTENDED"}, {8, "ADDED"}}

        ''' <summary>
        ''' Loads, once for the property and period that SetAttendenceSheetProperities set, the
        ''' property's rules (with their codes), shifts and shift breaks, and the attendance and leave records of the period (the two days after DateTo_ are read
        ''' for night shifts) of the employee, the listed employees, or all.
        ''' </summary>
        Private Sub SetCommonVeriables()
            DeductedHoursRules = DataContext.Set(Of DiscrepancyRule)().Where(Function(R) R.ClusterCode = ClusterCode_ AndAlso R.PropertyCode = PropertyCode_).ToList
            For Each Rule In DeductedHoursRules
                Rule.CodeDiscrepancy = If(DiscrepancyRuleCodes.ContainsKey(Rule.DiscrepancyTypeID), DiscrepancyRuleCodes(Rule.DiscrepancyTypeID), Nothing)
            Next
            ExtraHoursRules = DataContext.Set(Of ExtraHoursRule)().Where(Function(R) R.ClusterCode = ClusterCode_ AndAlso R.PropertyCode = PropertyCode_).ToList
            For Each Rule In ExtraHoursRules
                Rule.CodeExtraHours = If(ExtraHoursRuleCodes.ContainsKey(Rule.DiscrepancyTypeID), ExtraHoursRuleCodes(Rule.DiscrepancyTypeID), Nothing)
            Next
            SetDiscrepencyRuleObjects()

            TKShifts = New TKShiftPrst(DataContext).GetAll.Where(Function(S) S.ClusterCode = ClusterCode_ AndAlso S.PropertyCode = PropertyCode_).ToList
            ShiftBeaks = DataContext.Set(Of TKShiftBreak)().Where(Function(B) B.ClusterCode = ClusterCode_ AndAlso B.PropertyCode = PropertyCode_).ToList

            Dim FirstDate As Date = DateFrom_.Date
            Dim LastDate As Date = DateTo_.Date.AddDays(2)
            Dim Records = AttendenceRecordsdb.GetAll.Where(Function(R) R.ClusterCode = ClusterCode_ AndAlso R.PropertyCode = PropertyCode_ AndAlso R.StartDate >= FirstDate AndAlso R.StartDate < LastDate)
            If Not String.IsNullOrEmpty(EmployeeNumber_) Then Records = Records.Where(Function(R) R.EmployeeNumber = EmployeeNumber_)
            If EmployeesList_ IsNot Nothing Then Records = Records.Where(Function(R) EmployeesList_.Contains(R.EmployeeNumber))
            AttendenceRecords = Records.OrderBy(Function(R) R.StartDate).ToList
        End Sub

        ''' <summary>
        ''' Recalculates one daily sheet from its shift and the employee's records of the shift:
        ''' scheduled hours (none on a vacation day or an off day of the shift), attendance hours
        ''' (closed "A" records), leave hours ("L" records), arrival and departure, and, past each
        ''' rule's tolerance in minutes, late arrival, early departure and skips (day shift) or the
        ''' hours added beyond the schedule (night shift, no shift); extra hours sum the early-arrival,
        ''' late-departure and added hours whose rules add them to the extras. Deducted hours are then
        ''' set by SetDeductedHoursProperty (TK.DeductionRules).
        ''' </summary>
        Private Sub UpdateEmployeeDailySheet(ByVal Sheet As TKDailySheet)
            Dim Day As Date = Sheet.TKDate.Date
            Dim Shift As TKShift = TKShifts.FirstOrDefault(Function(S) S.ShiftCode = Sheet.ShiftCode)
            Dim ShiftStart As Date = Day
            Dim ShiftEnd As Date = Day.AddDays(1)
            If Shift Is Nothing Then
                CurrentShiftMode = Entities.Extensions.Constants.ShiftMode.NoShift
            Else
                ShiftStart = Day.Add(Shift.StartTime.TimeOfDay)
                ShiftEnd = Day.Add(Shift.EndTime.TimeOfDay)
                If ShiftEnd <= ShiftStart Then
                    ShiftEnd = ShiftEnd.AddDays(1)
                    CurrentShiftMode = Entities.Extensions.Constants.ShiftMode.NightShift
                Else
                    CurrentShiftMode = Entities.Extensions.Constants.ShiftMode.DayShift
                End If
            End If
            SetDiscrepenceyVeriables()

            EmployeeTKRecords = CType(GetEmployeeAttendanceRecords(Sheet.EmployeeNumber, Day, ShiftEnd.Date.AddDays(1).AddTicks(-1)), List(Of TKRecord))
            Dim Attendance = EmployeeTKRecords.Where(Function(R) R.TransTypeCode = "A").OrderBy(Function(R) R.StartDate).ToList
            Dim Closed = Attendance.Where(Function(R) R.EndDate.HasValue AndAlso R.EndDate.Value > R.StartDate).ToList

            Dim OnVacation As Boolean = Not String.IsNullOrEmpty(Sheet.VacationTypeCode)
            Dim OffDay As Boolean = Shift Is Nothing OrElse (Shift.Offday1.HasValue AndAlso Shift.Offday1.Value = Day.DayOfWeek) OrElse
                                    (Shift.Offday2.HasValue AndAlso Shift.Offday2.Value = Day.DayOfWeek)
            Dim Scheduled As Decimal = If(OnVacation OrElse OffDay, 0D, Shift.WorkingHours)

            TkHours = Math.Round(Closed.Sum(Function(R) R.TKDuration), 2)
            Sheet.ScheduledHours = Scheduled
            Sheet.TKHours = TkHours
            Sheet.TotalLeaveHours = Math.Round(EmployeeTKRecords.Where(Function(R) R.TransTypeCode = "L").Sum(Function(R) R.TKDuration), 2)
            Sheet.ArrivalTime = If(Attendance.Count > 0, CType(Attendance.First.StartDate, Date?), Nothing)
            Sheet.DepartureTime = If(Closed.Count > 0, Closed.Max(Function(R) R.EndDate), Nothing)
            Sheet.LateArrivalHours = Nothing
            Sheet.EarlyDepartureHours = Nothing
            Sheet.SkipHours = Nothing
            Sheet.EarlyArrivalHours = Nothing
            Sheet.LateDepartureHours = Nothing
            Sheet.ExtendedHours = Nothing
            Sheet.DeductedHours = Nothing

            Dim Extras As Decimal = 0D
            If Scheduled > 0 AndAlso CurrentShiftMode = Entities.Extensions.Constants.ShiftMode.DayShift AndAlso Sheet.ArrivalTime.HasValue Then
                Sheet.LateArrivalHours = BeyondTolerance(ShiftStart, Sheet.ArrivalTime.Value, LateArrivalTolerance)
                Sheet.EarlyArrivalHours = BeyondTolerance(Sheet.ArrivalTime.Value, ShiftStart, EarlyArrivalTolerance)
                If Sheet.DepartureTime.HasValue Then
                    Sheet.EarlyDepartureHours = BeyondTolerance(Sheet.DepartureTime.Value, ShiftEnd, EarlyDepartureTolerance)
                    Sheet.LateDepartureHours = BeyondTolerance(ShiftEnd, Sheet.DepartureTime.Value, LateDepartureTolerance)
                End If
                Dim Skips As Decimal = 0D
                For i = 1 To Closed.Count - 1
                    Skips += BeyondTolerance(Closed(i - 1).EndDate.Value, Closed(i).StartDate, SkipsTolerance)
                Next
                Sheet.SkipHours = Skips
                If EarlyArrivalAddToExtras Then Extras += Sheet.EarlyArrivalHours.GetValueOrDefault
                If LateDepartureAddToExtras Then Extras += Sheet.LateDepartureHours.GetValueOrDefault
            ElseIf CurrentShiftMode <> Entities.Extensions.Constants.ShiftMode.DayShift Then
                Dim Added As Decimal = If(TkHours - Scheduled > CDec(AddedTolerance) / 60D, TkHours - Scheduled, 0D)
                Sheet.ExtendedHours = Added
                If AddedToExtras Then Extras += Added
            End If
            Sheet.ExtraHours = Extras
            Sheet.PreshiftHours = GetEmployeePreShiftHours(ShiftStart, ShiftEnd)
            Sheet.PostshiftHours = GetEmployeePostShiftHours(ShiftStart, ShiftEnd)
            SetDeductedHoursProperty(Sheet)
        End Sub

        ''' <summary>
        ''' The hours from one time to a later one, or 0 when the later time is no more than the
        ''' tolerance (minutes) past the first; to two decimals.
        ''' </summary>
        Private Function BeyondTolerance(ByVal FromTime As Date, ByVal ToTime As Date, ByVal ToleranceMinutes As Integer) As Decimal
            Dim Minutes As Double = (ToTime - FromTime).TotalMinutes
            If Minutes <= ToleranceMinutes Then Return 0D
            Return Math.Round(CDec(Minutes / 60), 2)
        End Function

    End Class

End Namespace
