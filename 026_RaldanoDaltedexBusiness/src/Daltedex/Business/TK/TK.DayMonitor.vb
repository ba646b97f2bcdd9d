Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Views.Attendance.Monitor
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Daltedex.Persistence.DBContext

Namespace Daltedex.Business.TK

    ''' <summary>
    ''' The day's daily sheets and early departures that TK.AbsentEmployees calls,
    ''' as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/TK/TK.Monitor.vb),
    ''' in Daltedex's types.
    ''' </summary>
    Partial Public Class TK

        ''' <summary>A shift's start and end placed on one date (an end before the start falls on the next day).</summary>
        Private Class ShiftWindow
            ''' <summary>
            ''' Code holds the TKShift's ShiftCode, the key that GetEarlyDepartureEmployees matches
            ''' each daily sheet's ShiftCode against.
            ''' </summary>
            Public Property Code As String
            Public Property StartTime As Date
            ''' <summary>
            ''' EndTime can fall on the day after StartTime: a 22:00 to 06:00 shift placed on day D
            ''' ends at 06:00 of day D+1.
            ''' </summary>
            Public Property EndTime As Date
        End Class

        ''' <summary>
        ''' The time of CurrentDate is dropped first, and a sheet's TKDate must equal that midnight
        ''' exactly.
        ''' </summary>
        Private Function GetTKDailySheetByDate(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As List(Of TKDailySheet)
            Dim TheDate As Date = CurrentDate.Date
            Return (From Sheet In New TKDailySheetPrst(DataContext).GetAll()
                    Where Sheet.ClusterCode = ClusterCode AndAlso Sheet.PropertyCode = PropertyCode AndAlso Sheet.TKDate = TheDate).ToList()
        End Function

        ''' <summary>
        ''' Gives one window per shift of the property, all placed on CurrentDate, with no check of
        ''' the shifts' off days.
        ''' </summary>
        Private Function GetTKShiftByDate(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As List(Of ShiftWindow)
            Dim Shifts = (From Shift In New TKShiftPrst(DataContext).GetAll()
                          Where Shift.ClusterCode = ClusterCode AndAlso Shift.PropertyCode = PropertyCode).ToList()
            Return Shifts.Select(Function(Shift) ToShiftWindow(Shift, CurrentDate)).ToList()
        End Function

        ''' <summary>
        ''' An end at or before the start moves to the next day. So 08:00 to 16:00 stays on the
        ''' date, 22:00 to 06:00 ends at 06:00 the next day, and equal times such as 07:00 to 07:00
        ''' give a 24-hour window.
        ''' </summary>
        Private Shared Function ToShiftWindow(Shift As TKShift, CurrentDate As Date) As ShiftWindow
            Dim StartTime As Date = CurrentDate.Date.Add(Shift.StartTime.TimeOfDay)
            Dim EndTime As Date = CurrentDate.Date.Add(Shift.EndTime.TimeOfDay)
            If EndTime <= StartTime Then EndTime = EndTime.AddDays(1)
            Return New ShiftWindow With {.Code = Shift.ShiftCode, .StartTime = StartTime, .EndTime = EndTime}
        End Function

        ''' <summary>
        ''' The employees of the day's daily sheets whose last attendance record of the day ended
        ''' before their shift's end.
        ''' </summary>
        Private Function GetEarlyDepartureEmployees(ClusterCode As String, PropertyCode As String, CurrentDate As Date) As List(Of EarlyDeparture)
            Dim Result As New List(Of EarlyDeparture)
            Dim Shifts = GetTKShiftByDate(ClusterCode, PropertyCode, CurrentDate)
            ' Only attendance records (TransTypeCode "A") count, so leave records never make an
            ' early departure.
            Dim Records = GetTKRecordsByDate(ClusterCode, PropertyCode, CurrentDate).Where(Function(R) R.TransTypeCode = "A").ToList()
            For Each Sheet In GetTKDailySheetByDate(ClusterCode, PropertyCode, CurrentDate)
                Dim SheetShiftCode As String = Sheet.ShiftCode
                Dim Shift = Shifts.FirstOrDefault(Function(S) S.Code = SheetShiftCode)
                ' Sheets with no shift code, or with a code not among the property's shifts, are
                ' skipped.
                If Shift Is Nothing Then Continue For
                Dim EmployeeNumber As String = Sheet.EmployeeNumber
                ' The employee's last record is the one that starts latest, whatever its end.
                Dim LastRecord = Records.Where(Function(R) R.EmployeeNumber = EmployeeNumber).OrderBy(Function(R) R.StartDate).LastOrDefault()
                ' Also skipped are employees with no attendance that day, with a last record still
                ' open (no EndDate), or with a last record ending at or after the shift's end.
                ' With a shift ending 16:00 and a last record ending 15:30, the employee is listed
                ' with a Difference of 30 minutes.
                If LastRecord Is Nothing OrElse Not LastRecord.EndDate.HasValue OrElse LastRecord.EndDate.Value >= Shift.EndTime Then Continue For
                ' Difference is the TimeSpan from check-out to shift end and is always positive
                ' because of the test above; a null Closed is reported as False.
                Result.Add(New EarlyDeparture With {.EmployeeBasicDetails = New BasicDetails() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber},
                                                    .CheckInDate = LastRecord.StartDate, .CheckInDeviceNumber = LastRecord.StartDeviceNumber,
                                                    .CheckOutDate = LastRecord.EndDate, .CheckOutDeviceNumber = LastRecord.EndDeviceNumber,
                                                    .Closed = LastRecord.Closed.GetValueOrDefault(),
                                                    .ExpectedDepartrueTime = Shift.EndTime, .Difference = Shift.EndTime - LastRecord.EndDate.Value})
            Next
            Return Result
        End Function

    End Class

End Namespace
