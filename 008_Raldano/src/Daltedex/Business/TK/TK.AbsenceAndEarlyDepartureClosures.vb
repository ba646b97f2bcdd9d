' Supplies the per-row steps of two time-keeping queries: one finds employees absent on a date,
' the other finds employees who left early. A caller fills each filter's public fields, then
' passes its methods into the query; every method reads those fields, so they must be set before
' any row is evaluated. In the early-departure filter each pairing method wraps the previous row
' type, so the nested generics show the order: daily sheet, shift, shift end, departure test, then
' name details. The small scope classes each hold one captured value so the lambdas inside a
' method can reach it.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Daltedex.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

        Partial Friend Class AbsentEmployeeFilter
            ''' <summary>
            ''' The caller sets these fields before IsEmployeeAbsent runs. VacationsOnDate is
            ''' searched only by employee number, so any vacation row it holds for the employee
            ''' counts, whatever dates that row carries.
            ''' </summary>
            Public CurrentDate As DateTime
            Public OffDayVacationTypeCode As String
            Public IsPublicHoliday As Boolean
            Public VacationsOnDate As IQueryable(Of EmployeeVacation)
            Public TheST As IST
            Public TheTK As TK

            ''' <summary>
            ''' The start check uses the date part of CurrentDate, but the termination check uses
            ''' the full CurrentDate value. For example, a termination at 00:00 compared with a
            ''' CurrentDate of 09:00 that same day is not later, so that employee is treated as
            ''' terminated.
            ''' </summary>
            Public Function IsEmployeeAbsent(Row As EmployeeDayRow(Of Employee, TKDailySheet, TKShift, TKRecord)) As Boolean
                Dim closure As New AbsenceRowScope()
                closure.Row = Row
                ' Absent means: records attendance, started by CurrentDate, not terminated as of CurrentDate, no
                ' clocking record, no vacation, IsPublicHoliday not set, not off that day, and the shift is in
                ' Attendance mode. With no daily sheet, the default off-day rule decides;
                ' otherwise the sheet's scheduled code is compared with OffDayVacationTypeCode.
                Dim isAbsent As Boolean? = closure.Row.Employee.AttendanceRecord AndAlso closure.Row.Employee.StartDate <= CurrentDate.Date AndAlso (closure.Row.Employee.TerminationDate Is Nothing OrElse closure.Row.Employee.TerminationDate > CurrentDate) AndAlso closure.Row.TKRecord Is Nothing AndAlso Not (VacationsOnDate.Any(Function(x) x.EmployeeNumber = closure.Row.Employee.EmployeeNumber) OrElse IsPublicHoliday OrElse If(closure.Row.TKDAilyRecord Is Nothing, TheTK.EmployeeHasDefaultOffDay(closure.Row.Employee, closure.Row.Shift, CurrentDate), closure.Row.TKDAilyRecord.ScheduledVacationTypeCode = OffDayVacationTypeCode)) AndAlso TheTK.GetAttendanceMode(TheST, closure.Row.Shift, CurrentDate) = TK.AttendanceMode.Attendance
                ' A result of Nothing from the nullable comparisons is read as not absent.
                Return isAbsent.GetValueOrDefault()
            End Function

            ''' <summary>
            ''' Single-field holders for values that lambdas capture; each carries one employee or
            ''' one row.
            ''' </summary>
            Friend Class EmployeeScope
                Public Employee As Employee
            End Class

            Friend Class SheetShiftScope
                Public Row As ShiftPair(Of EmployeeSheetPair(Of Employee, TKDailySheet), TKShift)
            End Class

            Friend Class AbsenceRowScope
                Public Row As EmployeeDayRow(Of Employee, TKDailySheet, TKShift, TKRecord)
            End Class

        End Class

        ''' <summary>
        ''' Holders at TK level for a captured date or a pair of strings.
        ''' </summary>
        Friend Class DateScope
            Public TheDate As DateTime
        End Class

        Friend Class StringPairScope
            Public FirstValue As String
            Public SecondValue As String
        End Class

        Partial Friend Class EarlyDepartureFilter
            ''' <summary>
            ''' ClusterCode and PropertyCode are copied as they are into every BasicDetails row, and
            ''' AdjustedEndTime is passed to both early-departure checks.
            ''' </summary>
            Public ClusterCode As String
            Public CurrentDate As DateTime
            Public AdjustedEndTime As DateTime
            Public OffDayVacationTypeCode As String
            Public PropertyCode As String
            Public IsPublicHoliday As Boolean
            ''' <summary>
            ''' As in the absence filter, only the employee number is matched in VacationsOnDate.
            ''' </summary>
            Public VacationsOnDate As IQueryable(Of EmployeeVacation)
            Public ShiftTypeCode As String
            ''' <summary>
            ''' PairWithShift searches this by ShiftCode and takes the first match.
            ''' </summary>
            Public Shifts As IQueryable(Of TKShift)
            ''' <summary>
            ''' A departure record whose StartDate falls before this bound is ignored.
            ''' </summary>
            Public EarliestDepartureStart As DateTime
            Public TheST As IST

            Public DailySheets As IQueryable(Of TKDailySheet)
            Public OrderedTKRecords As IOrderedQueryable(Of TKRecord)


            Public TheTK As TK

            ''' <summary>
            ''' If an employee has more than one sheet in DailySheets, only the first one the query
            ''' returns is used.
            ''' </summary>
            Public Function PairWithDailySheet(employee As Employee) As EmployeeSheetPair(Of Employee, TKDailySheet)
                Dim closure As New EmployeeSheetScope()
                closure.Employee = employee
                ' The sheet is Nothing when the employee has no daily sheet; IsEmployeeAbsent then uses the
                ' default off-day rule.
                Return New EmployeeSheetPair(Of Employee, TKDailySheet)(closure.Employee, DailySheets.Where(Function(x) x.EmployeeNumber = closure.Employee.EmployeeNumber).FirstOrDefault())
            End Function

            ''' <summary>
            ''' The row is paired with the first shift whose code equals the row's ShiftCode. The
            ''' shift is Nothing when no code matches, and PairWithShiftEnd does not allow that.
            ''' </summary>
            Public Function PairWithShift(Row As ShiftCodePair(Of EmployeeSheetPair(Of Employee, TKDailySheet), String)) As ShiftPair(Of ShiftCodePair(Of EmployeeSheetPair(Of Employee, TKDailySheet), String), TKShift)
                Dim closure As New ShiftCodeScope()
                closure.Row = Row
                Return New ShiftPair(Of ShiftCodePair(Of EmployeeSheetPair(Of Employee, TKDailySheet), String), TKShift)(closure.Row, Shifts.Where(Function(x) x.ShiftCode = closure.Row.ShiftCode).FirstOrDefault())
            End Function

            Public Function PairWithShiftEnd(Row As ShiftPair(Of ShiftCodePair(Of EmployeeSheetPair(Of Employee, TKDailySheet), String), TKShift)) As ShiftEndPair(Of ShiftPair(Of ShiftCodePair(Of EmployeeSheetPair(Of Employee, TKDailySheet), String), TKShift), DateTime)
                ' Only the shift's hour and minute are kept, on CurrentDate's date; an end of 17:45:30
                ' becomes 17:45:00 that day. Row.Shift must not be Nothing here.
                Return New ShiftEndPair(Of ShiftPair(Of ShiftCodePair(Of EmployeeSheetPair(Of Employee, TKDailySheet), String), TKShift), DateTime)(Row, New DateTime(CurrentDate.Year, CurrentDate.Month, CurrentDate.Day, Row.Shift.EndTime.Hour, Row.Shift.EndTime.Minute, 0))
            End Function

            ''' <summary>
            ''' Returns True only when the departure passes every filter and the chosen check
            ''' reports it as early; every other path ends at the final False.
            ''' </summary>
            Public Function HasEarlyDeparture(Row As DepartureRow(Of Employee, TKDailySheet, String, TKShift, DateTime, TKRecord, TKRecord)) As Boolean
                Dim closure As New DepartureRowScope()
                closure.Row = Row
                ' Only a finished departure counts: it needs an EndDate and must start at or after
                ' EarliestDepartureStart. Vacation, IsPublicHoliday and off days rule the employee out first.
                Dim hasDeparture As Boolean = Not VacationsOnDate.Any(Function(x) x.EmployeeNumber = closure.Row.employee.EmployeeNumber) AndAlso Not IsPublicHoliday AndAlso Not If(closure.Row.TKDailyRecord Is Nothing, TheTK.EmployeeHasDefaultOffDay(closure.Row.employee, closure.Row.Shift, CurrentDate), closure.Row.TKDailyRecord.ScheduledVacationTypeCode = OffDayVacationTypeCode) AndAlso closure.Row.LastDepature IsNot Nothing AndAlso closure.Row.LastDepature.StartDate >= EarliestDepartureStart AndAlso closure.Row.LastDepature.EndDate.HasValue
                If hasDeparture Then
                    ' Both checks' results pass through Object and then CBool, so the same test
                    ' applies after either branch.
                    Dim isEarly As Object
                    ' ShiftTypeCode is parsed as a number, so text that is not numeric throws here; only the
                    ' value 2 takes the floating-shift check.
                    If CDbl(ShiftTypeCode) <> 2 Then
                        ' The standard check gets the shift, the departure's end time, the last
                        ' arrival's start and AdjustedEndTime. When there is no arrival,
                        ' DateTime.MinValue is passed instead.
                        isEarly = TheTK.IsEmployeeEarlyDepature(TheST, closure.Row.Shift, closure.Row.LastDepature.EndDate.Value, If(closure.Row.LastArrival Is Nothing, DateTime.MinValue, closure.Row.LastArrival.StartDate), AdjustedEndTime)
                    Else
                        ' The floating-shift check also needs the employee number and the
                        ' departure's start time. DateTime.MinValue again replaces the arrival
                        ' time when there is no arrival.
                        isEarly = CObj(TheTK.IsEmployeeEarlyDepatureFloatingShift(closure.Row.Shift, closure.Row.employee.EmployeeNumber, closure.Row.LastDepature.StartDate, closure.Row.LastDepature.EndDate.Value, If(closure.Row.LastArrival Is Nothing, DateTime.MinValue, closure.Row.LastArrival.StartDate), AdjustedEndTime))
                    End If
                    If CBool(isEarly) Then
                        Return True
                    End If
                End If
                Return False
            End Function

            ''' <summary>
            ''' Builds the output row from the filter's cluster and property codes plus the
            ''' employee's number and six name variants, and keeps the full departure row beside
            ''' them.
            ''' </summary>
            Public Function PairWithBasicDetails(Row As DepartureRow(Of Employee, TKDailySheet, String, TKShift, DateTime, TKRecord, TKRecord)) As DetailsPair(Of DepartureRow(Of Employee, TKDailySheet, String, TKShift, DateTime, TKRecord, TKRecord), BasicDetails)
                Dim details As New BasicDetails With {
                    .ClusterCode = ClusterCode,
                    .PropertyCode = PropertyCode,
                    .EmployeeNumber = Row.employee.EmployeeNumber,
                    .EmployeeShortName = Row.employee.EmployeeShortName,
                    .EmployeeShortNameAlternate = Row.employee.EmployeeShortNameAlternate,
                    .EmployeeStandardName = Row.employee.EmployeeStandardName,
                    .EmployeeStandardNameAlternate = Row.employee.EmployeeStandardNameAlternate,
                    .EmployeeFullName = Row.employee.EmployeeFullName,
                    .EmployeeFullNameAlternate = Row.employee.EmployeeFullNameAlternate
                }
                Return New DetailsPair(Of DepartureRow(Of Employee, TKDailySheet, String, TKShift, DateTime, TKRecord, TKRecord), BasicDetails)(Row, details)
            End Function

        End Class
    End Class
End Namespace
