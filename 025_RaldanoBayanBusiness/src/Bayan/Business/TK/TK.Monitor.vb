Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.Attendance.Monitor
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.TK

    ''' <summary>
    ''' The attendance monitor's private helpers that 008's TK files call:
    ''' the day's daily sheets and shift windows, late arrivals, early departures, error logs,
    ''' employees out on leave, and the gaps between an employee's attendance records.
    ''' </summary>
    Partial Public Class TK

        ''' <summary>A shift's start and end placed on one date (an end before the start falls on the next day).</summary>
        Private Class ShiftWindow
            ''' <summary>
            ''' Set by ToShiftWindow from TKShift.ShiftCode. The late-arrival and early-departure
            ''' checks match a daily sheet's ShiftCode against it.
            ''' </summary>
            Public Property Code As String
            ''' <summary>
            ''' The shift's start time of day, placed on the date given to ToShiftWindow. The date
            ''' part of TKShift.StartTime is ignored.
            ''' </summary>
            Public Property StartTime As Date
            ''' <summary>
            ''' As ToShiftWindow builds it, this is always later than StartTime. An end at or before
            ''' the start is moved to the following day.
            ''' </summary>
            Public Property EndTime As Date
        End Class

        ''' <summary>
        ''' Daily sheets are matched by exact equality on TKDate. TKDate must therefore hold a bare
        ''' date for the sheets of that day to be found.
        ''' </summary>
        Private Function GetTKDailySheetByDate(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As List(Of TKDailySheet)
            ' The time is dropped before the query runs. For example, a CurrentDate of 14:30
            ' becomes midnight of the same day. This keeps the Date property out of the LINQ to
            ' Entities expression.
            Dim TheDate As Date = CurrentDate.Date
            ' ToList runs the query now. Callers get a fixed list they can search many times
            ' without going back to the database.
            Return (From Sheet In New TKDailySheetPrst(DataContext).GetAll()
                    Where Sheet.ClusterCode = ClusterCode AndAlso Sheet.PropertyCode = PropertyCode AndAlso Sheet.TKDate = TheDate).ToList()
        End Function

        ''' <summary>
        ''' Each shift of the cluster and property is returned, whatever the date. CurrentDate only
        ''' decides the day the shift times are laid on.
        ''' </summary>
        Private Function GetTKShiftByDate(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As List(Of ShiftWindow)
            ' ToList materializes the shifts first, because ToShiftWindow is an ordinary method
            ' that LINQ to Entities could not translate.
            Dim Shifts = (From Shift In New TKShiftPrst(DataContext).GetAll()
                          Where Shift.ClusterCode = ClusterCode AndAlso Shift.PropertyCode = PropertyCode).ToList()
            ' Every shift is mapped to a ShiftWindow on the same CurrentDate. So every window
            ' starts on that day.
            Return Shifts.Select(Function(Shift) ToShiftWindow(Shift, CurrentDate)).ToList()
        End Function

        ''' <summary>
        ''' Only the time-of-day parts of the shift's StartTime and EndTime are used. Any date
        ''' stored in them has no effect.
        ''' </summary>
        Private Shared Function ToShiftWindow(Shift As TKShift, CurrentDate As Date) As ShiftWindow
            Dim StartTime As Date = CurrentDate.Date.Add(Shift.StartTime.TimeOfDay)
            Dim EndTime As Date = CurrentDate.Date.Add(Shift.EndTime.TimeOfDay)
            ' A shift that crosses midnight ends on the next day. For example, 22:00–06:00 on the
            ' 5th gives 5th 22:00 to 6th 06:00. A shift of 08:00–16:00 stays on the 5th. Equal
            ' start and end times give a full 24-hour window.
            If EndTime <= StartTime Then EndTime = EndTime.AddDays(1)
            Return New ShiftWindow With {.Code = Shift.ShiftCode, .StartTime = StartTime, .EndTime = EndTime}
        End Function

        ''' <summary>
        ''' The employees of the day's daily sheets whose first attendance record of the day
        ''' started after their shift's start.
        ''' </summary>
        Private Function GetLateArrivalEmployees(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As List(Of LateArrival)
            Dim Result As New List(Of LateArrival)
            ' The shifts and records are loaded once per call. The loop then filters them in
            ' memory instead of querying once for each daily sheet.
            Dim Shifts = GetTKShiftByDate(ClusterCode, PropertyCode, CurrentDate)
            ' Only records of trans type "A" count as attendance. Leave records and other types
            ' never decide lateness.
            Dim Records = GetTKRecordsByDate(ClusterCode, PropertyCode, CurrentDate).Where(Function(R) R.TransTypeCode = "A").ToList()
            For Each Sheet In GetTKDailySheetByDate(ClusterCode, PropertyCode, CurrentDate)
                Dim SheetShiftCode As String = Sheet.ShiftCode
                Dim Shift = Shifts.FirstOrDefault(Function(S) S.Code = SheetShiftCode)
                ' A sheet whose shift code matches no shift of the property is skipped. So is a
                ' sheet with no shift code at all.
                If Shift Is Nothing Then Continue For
                Dim EmployeeNumber As String = Sheet.EmployeeNumber
                ' The earliest-starting record of the day is the check-in. OrderBy keeps list
                ' order for equal StartDates.
                Dim FirstRecord = Records.Where(Function(R) R.EmployeeNumber = EmployeeNumber).OrderBy(Function(R) R.StartDate).FirstOrDefault()
                ' An employee with no record is not reported. Neither is one whose first record
                ' started exactly at or before the shift start; only a strictly later start counts
                ' as late. For example, a shift starting 08:00 and a first record at 08:07 gives a
                ' Latency of 7 minutes.
                If FirstRecord Is Nothing OrElse FirstRecord.StartDate <= Shift.StartTime Then Continue For
                ' A Closed value of Nothing on the record is reported as False.
                Result.Add(New LateArrival With {.EmployeeBasicDetails = New BasicDetails() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber},
                                                 .CheckInDate = FirstRecord.StartDate, .CheckInDeviceNumber = FirstRecord.StartDeviceNumber,
                                                 .CheckOutDate = FirstRecord.EndDate, .CheckOutDeviceNumber = FirstRecord.EndDeviceNumber,
                                                 .Closed = FirstRecord.Closed.GetValueOrDefault(),
                                                 .ExpectedArrivalTime = Shift.StartTime, .Latency = FirstRecord.StartDate - Shift.StartTime})
            Next
            Return Result
        End Function

        Private Function GetLateArrivalCount(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As Integer
            ' The whole late-arrival list is built just to count it, so this costs the same
            ' queries as GetLateArrivalEmployees.
            Return GetLateArrivalEmployees(ClusterCode, PropertyCode, CurrentDate).Count
        End Function

        ''' <summary>
        ''' The employees of the day's daily sheets whose last attendance record of the day ended
        ''' before their shift's end.
        ''' </summary>
        Private Function GetEarlyDepartureEmployees(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As List(Of EarlyDeparture)
            Dim Result As New List(Of EarlyDeparture)
            Dim Shifts = GetTKShiftByDate(ClusterCode, PropertyCode, CurrentDate)
            Dim Records = GetTKRecordsByDate(ClusterCode, PropertyCode, CurrentDate).Where(Function(R) R.TransTypeCode = "A").ToList()
            For Each Sheet In GetTKDailySheetByDate(ClusterCode, PropertyCode, CurrentDate)
                Dim SheetShiftCode As String = Sheet.ShiftCode
                Dim Shift = Shifts.FirstOrDefault(Function(S) S.Code = SheetShiftCode)
                If Shift Is Nothing Then Continue For
                Dim EmployeeNumber As String = Sheet.EmployeeNumber
                ' LastOrDefault after ordering by StartDate picks the record that started last.
                ' That need not be the record that ended last.
                Dim LastRecord = Records.Where(Function(R) R.EmployeeNumber = EmployeeNumber).OrderBy(Function(R) R.StartDate).LastOrDefault()
                ' A record still open (no EndDate) is never an early departure. Nor is one ending
                ' at or after the shift window's end. For example, a shift ending 17:00 and a last
                ' record ending 16:40 gives a Difference of 20 minutes.
                If LastRecord Is Nothing OrElse Not LastRecord.EndDate.HasValue OrElse LastRecord.EndDate.Value >= Shift.EndTime Then Continue For
                ' Both the check-in and the check-out fields describe the last record, not the
                ' employee's first check-in of the day.
                Result.Add(New EarlyDeparture With {.EmployeeBasicDetails = New BasicDetails() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber},
                                                    .CheckInDate = LastRecord.StartDate, .CheckInDeviceNumber = LastRecord.StartDeviceNumber,
                                                    .CheckOutDate = LastRecord.EndDate, .CheckOutDeviceNumber = LastRecord.EndDeviceNumber,
                                                    .Closed = LastRecord.Closed.GetValueOrDefault(),
                                                    .ExpectedDepartrueTime = Shift.EndTime, .Difference = Shift.EndTime - LastRecord.EndDate.Value})
            Next
            Return Result
        End Function

        Private Function GetEarlyDepartureCount(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As Integer
            ' As with GetLateArrivalCount, the full list is built and then counted.
            Return GetEarlyDepartureEmployees(ClusterCode, PropertyCode, CurrentDate).Count
        End Function

        ''' <summary>The error logs of the given properties logged on the date.</summary>
        Private Function GetTKErrorLogs(ClusterCode As String, PropertyCodes As List(Of String), CurrentDate As Date) As List(Of TKErrorLog)
            ' The half-open range [midnight, next midnight) catches logs at any time of that day.
            ' It does so without truncating LogDate inside the query.
            Dim FromDate As Date = CurrentDate.Date
            Dim ToDate As Date = FromDate.AddDays(1)
            ' PropertyCodes.Contains becomes a set-membership test in the query. An empty list
            ' matches no log.
            Return (From Log In New TKErrorLogPrst(DataContext).GetAll()
                    Where Log.ClusterCode = ClusterCode AndAlso PropertyCodes.Contains(Log.PropertyCode) AndAlso Log.LogDate >= FromDate AndAlso Log.LogDate < ToDate).ToList()
        End Function

        ''' <summary>
        ''' The error logs of the date over the given properties, newest first, with the device's
        ''' and the error's names.
        ''' </summary>
        Private Function GetAttendanceMonitorErrorLogView(ClusterCode As String, PropertyCodes As List(Of String), CurrentDate As Date) As List(Of ErrorLog)
            ' Sorting and projection run in memory after GetTKErrorLogs has loaded the list. A log
            ' whose TKDevice or TKError is Nothing gets Nothing for those names instead of
            ' failing.
            Return GetTKErrorLogs(ClusterCode, PropertyCodes, CurrentDate).OrderByDescending(Function(Log) Log.LogDate).
                Select(Function(Log) New ErrorLog With {.LogDate = Log.LogDate, .TKNumber = Log.TKNumber,
                                                        .EmployeeBasicDetails = New BasicDetails() With {.ClusterCode = Log.ClusterCode, .PropertyCode = Log.PropertyCode, .EmployeeNumber = Log.EmployeeNumber},
                                                        .DeviceNumber = Log.DeviceNumber,
                                                        .DeviceName = If(Log.TKDevice Is Nothing, Nothing, Log.TKDevice.DeviceName),
                                                        .DeviceNameAlternate = If(Log.TKDevice Is Nothing, Nothing, Log.TKDevice.DeviceNameAlternate),
                                                        .ErrorCode = Log.TKErrorCode,
                                                        .ErrorDescription = If(Log.TKError Is Nothing, Nothing, Log.TKError.TKErrorDescription),
                                                        .ErrorDescriptionAlternate = If(Log.TKError Is Nothing, Nothing, Log.TKError.TKErrorDescriptionAlternate),
                                                        .Notes = Log.Notes}).ToList()
        End Function

        ''' <summary>
        ''' True when the employee is out on leave: a leave record ("C") of the date that is still
        ''' open.
        ''' </summary>
        Private Function IsOnLeaveByEmployeeNumberView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, CurrentDate As Date) As Boolean
            ' Only a leave record with no EndDate counts. Once the record is closed, or when the
            ' employee has no records for the date, the result is False.
            Return GetTKRecordsByDate(ClusterCode, PropertyCode, CurrentDate).Any(Function(R) R.EmployeeNumber = EmployeeNumber AndAlso R.TransTypeCode = "C" AndAlso R.EndDate Is Nothing)
        End Function

        ''' <summary>
        ''' The minutes between the employee's attendance records of the date (out, then in again),
        ''' by which the expected end of the working hours moves. No employee gives 0.
        ''' </summary>
        Private Function GetTotalGaps(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TheDate As Date, ShiftCode As String) As Decimal
            ' A null or empty employee number returns 0 without touching the database.
            If String.IsNullOrEmpty(EmployeeNumber) Then Return 0D
            Dim FromDate As Date = TheDate.Date
            Dim ToDate As Date = FromDate.AddDays(1)
            ' Only type "A" records starting within the day are read, ordered by StartDate.
            ' Consecutive list entries are therefore neighbours in time.
            Dim Records = (From R In New TKRecordPrst(DataContext).GetAll()
                           Where R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode AndAlso R.EmployeeNumber = EmployeeNumber AndAlso
                                 R.TransTypeCode = "A" AndAlso R.StartDate >= FromDate AndAlso R.StartDate < ToDate
                           Order By R.StartDate).ToList()
            Dim Gaps As Decimal = 0D
            ' The loop starts at 1 to compare each record with the one before it. Zero or one
            ' record skips the loop and returns 0.
            For i = 1 To Records.Count - 1
                Dim PreviousEnd = Records(i - 1).EndDate
                ' A gap counts only when the previous record is closed and the next one starts
                ' strictly after that end. Overlapping records and open records add nothing.
                If PreviousEnd.HasValue AndAlso Records(i).StartDate > PreviousEnd.Value Then
                    ' Fractional minutes are kept. For example, 08:00–12:00 followed by
                    ' 13:00–17:00 adds 60, and a 30-second gap adds 0.5.
                    Gaps += CDec((Records(i).StartDate - PreviousEnd.Value).TotalMinutes)
                End If
            Next
            Return Gaps
        End Function

    End Class

    ''' <summary>The Date helper the attendance monitor calls.</summary>
    Friend Module DateExtensions

        ''' <summary>True when the date lies between the two bounds (bounds included when Inclusive).</summary>
        <System.Runtime.CompilerServices.Extension()>
        Friend Function IsBetween(Value As Date, FromDate As Date, ToDate As Date, Inclusive As Boolean) As Boolean
            ' Both bounds are included. For example, Value equal to FromDate gives True here.
            If Inclusive Then Return Value >= FromDate AndAlso Value <= ToDate
            ' Both bounds are excluded, so a Value equal to either bound gives False. When
            ' FromDate is later than ToDate, both branches always return False.
            Return Value > FromDate AndAlso Value < ToDate
        End Function

    End Module

End Namespace
