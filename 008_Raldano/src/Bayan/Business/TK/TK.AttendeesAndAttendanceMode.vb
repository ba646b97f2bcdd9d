' Works out who is present at a given moment and what part of a shift a moment falls in.
' GetAttendeesEmployees and GetOffdutyEmployees each load the same per-date sources: TK records,
' daily sheet rows and the shifts for the date. Each joins employees to their daily sheet and
' shift, keeping those whose shift spans CurrentDate and who have a TK record of transaction type
' "A". They split employees by the AttendanceRecord flag. GetAttendanceMode stands apart, reading
' shift periods through the IST manager it is given.
Imports Raldano.Bayan.Base
Imports S = Raldano.Bayan.Entities.Extensions.DataView
Imports V = Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities
Imports Raldano.Core
Imports System.Data.Entity
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements Raldano.Bayan.Interfaces.TK.ITK

        Private Function GetAttendeesEmployees(ByVal ClusterCode As String,
                                               ByVal PropertyCode As String,
                                               ByVal CurrentDate As DateTime) As IEnumerable(Of Employee)

            Dim ST = GetST()
            Dim GetRegularVacations = GetRegularVacationsByDate(ClusterCode, PropertyCode, CurrentDate.Date)
            Dim GetTKRecordsByDate_ = GetTKRecordsByDate(ClusterCode, PropertyCode, CurrentDate)
            Dim isPublicHoliday = Me.IsPublicHoliday(ClusterCode, PropertyCode, CurrentDate.Date)
            Dim GetTKDailySheetByDate_ = GetTKDailySheetByDate(ClusterCode, PropertyCode, CurrentDate)

            Dim OffdayVacationTypeCode = ST.GetAttendanceSetup(ClusterCode, PropertyCode).OffdayVacationTypeCode

            ' An employee must have AttendanceRecord set and a start date on or before the day. A
            ' termination date, if present, must be strictly after CurrentDate including its time,
            ' so a termination exactly equal to CurrentDate excludes the employee. The employee
            ' must also hold an "A" record and not be on a regular vacation that day. On a public
            ' holiday the condition is false for everyone, so the result is empty.
            Dim Employees = (From Employee In ST.GetEmployees(ClusterCode, PropertyCode, False)
                             Where Employee.AttendanceRecord _
                             AndAlso Employee.StartDate <= CurrentDate.Date _
                             AndAlso (If(Employee.TerminationDate.HasValue, Employee.TerminationDate > CurrentDate, True)) _
                             AndAlso GetTKRecordsByDate_.Any(Function(x) x.EmployeeNumber = Employee.EmployeeNumber _
                                                         AndAlso x.TransTypeCode = "A") _
                             AndAlso isPublicHoliday = False _
                             AndAlso Not (GetRegularVacations.Any(Function(x) x.EmployeeNumber = Employee.EmployeeNumber))
                             Select Employee)

            ' These are inner joins, so an employee without a daily sheet row or a matching shift
            ' code is dropped. An employee matched by several sheet rows whose shifts span
            ' CurrentDate appears once per match.
            Dim EmployeesIntime = (From Employee In Employees.AsEnumerable
                             Join DailySheet In GetTKDailySheetByDate_ On Employee.EmployeeNumber Equals DailySheet.EmployeeNumber
                             Join Shift In GetTKShiftByDate(ClusterCode, PropertyCode, CurrentDate) On DailySheet.ShiftCode Equals Shift.Code
                             Where CurrentDate.IsBetween(Shift.StartTime, Shift.EndTime, True)
                             Select Employee)

            Return EmployeesIntime
        End Function


        Private Function GetOffdutyEmployees(ByVal ClusterCode As String,
                                               ByVal PropertyCode As String,
                                               ByVal CurrentDate As DateTime) As IEnumerable(Of Employee)


            Dim ST = GetST()
            Dim GetTKRecordsByDate_ = GetTKRecordsByDate(ClusterCode, PropertyCode, CurrentDate)
            Dim isPublicHoliday = Me.IsPublicHoliday(ClusterCode, PropertyCode, CurrentDate.Date)
            Dim GetRegularVacations = GetRegularVacationsByDate(ClusterCode, PropertyCode, CurrentDate.Date)
            Dim GetTKDailySheetByDate_ = GetTKDailySheetByDate(ClusterCode, PropertyCode, CurrentDate)
            Dim OffdayVacationTypeCode = ST.GetAttendanceSetup(ClusterCode, PropertyCode).OffdayVacationTypeCode

            ' Unlike the attendee query, this applies no holiday, vacation, start date or
            ' termination filter. The "A" record check is a join, so an employee yields one row
            ' per matching TK record.
            Dim EmployeesAttendanceFalse = From Employee In (ST.GetEmployees(ClusterCode, PropertyCode, False)).AsEnumerable
                                           Join DailySheet In GetTKDailySheetByDate_ On Employee.EmployeeNumber Equals DailySheet.EmployeeNumber
                                           Join Shift In GetTKShiftByDate(ClusterCode, PropertyCode, CurrentDate) On DailySheet.ShiftCode Equals Shift.Code
                                           Join TKRecord In GetTKRecordsByDate_ On Employee.EmployeeNumber Equals TKRecord.EmployeeNumber
                                           Where Employee.AttendanceRecord = False _
                                            AndAlso CurrentDate.IsBetween(Shift.StartTime, Shift.EndTime, True) _
                                            AndAlso TKRecord.TransTypeCode = "A"
                                           Select Employee

            Return EmployeesAttendanceFalse
        End Function


        Public Function GetAttendanceMode(ByVal STmanaeger As Raldano.Bayan.Interfaces.ST.IST, ByVal Shift As Raldano.Bayan.Entities.TKShift, ByVal CurrentDate As DateTime) As AttendanceMode

            ' Periods are sorted by start time, so the first and last elements bound the shift's
            ' periods.
            Dim ShiftPeriod = STmanaeger.GetShiftPeriods(Shift).OrderBy(Function(x) x.StartTime)
            Dim FirstPeriod = ShiftPeriod.FirstOrDefault
            Dim LastPeriod = ShiftPeriod.LastOrDefault

            ' A shift with no periods counts as plain attendance.
            If FirstPeriod Is Nothing Then
                Return AttendanceMode.Attendance
            End If

            ' The probe time takes the first period's date with CurrentDate's hour and minute,
            ' dropping seconds. For example, with a first period on its day at 08:00 and a current
            ' time of 07:30, the probe is 07:30 that day. A shift start of 08:00 is later than the
            ' probe, so the result is NotInShift.
            If Shift.StartTime > New DateTime(FirstPeriod.StartTime.Year, FirstPeriod.StartTime.Month, FirstPeriod.StartTime.Day, CurrentDate.Hour, CurrentDate.Minute, 0) Then
                Return AttendanceMode.NotInShift
            End If

            ' This mirrors the start check, using the last period's date against the shift end
            ' time.
            If Shift.EndTime < New DateTime(LastPeriod.EndTime.Year, LastPeriod.EndTime.Month, LastPeriod.EndTime.Day, CurrentDate.Hour, CurrentDate.Minute, 0) Then
                Return AttendanceMode.NotInShift
            End If

            If ShiftPeriod.Count > 0 Then
                For ShiftPeriodCount As Integer = 0 To ShiftPeriod.Count - 1
                    ' Every period is tested against a probe built on the first period's date.
                    ' Both bounds are strict, so a minute exactly on a period's start or end is
                    ' not inside it.
                    If New DateTime(FirstPeriod.StartTime.Year, FirstPeriod.StartTime.Month, FirstPeriod.StartTime.Day, CurrentDate.Hour, CurrentDate.Minute, 0) > ShiftPeriod(ShiftPeriodCount).StartTime _
                        AndAlso New DateTime(FirstPeriod.StartTime.Year, FirstPeriod.StartTime.Month, FirstPeriod.StartTime.Day, CurrentDate.Hour, CurrentDate.Minute, 0) < ShiftPeriod(ShiftPeriodCount).EndTime Then

                        If ShiftPeriod(ShiftPeriodCount).IsBreak = True Then
                            Return AttendanceMode.Break
                        End If
                    End If
                Next
            Else
                Return AttendanceMode.Attendance
            End If

            ' Reached when no break period contains the probe minute.
            Return AttendanceMode.Attendance
        End Function


    End Class
End Namespace
