Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Daltedex.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

        Partial Friend Class cn
            Public ws As DateTime
            Public wt As String
            Public wu As Boolean
            Public wv As IQueryable(Of EmployeeVacation)
            Public ww As IST
            Public wz As TK

            Public Function xc(b As cm(Of Employee, TKDailySheet, TKShift, TKRecord)) As Boolean
                Dim closure As New cq()
                closure.xf = b
                ' Absent means: records attendance, started by ws, not terminated as of ws, no
                ' clocking record, no vacation, wu not set, not off that day, and the shift is in
                ' Attendance mode. With no daily sheet, the default off-day rule decides;
                ' otherwise the sheet's scheduled code is compared with wt.
                Dim isAbsent As Boolean? = closure.xf.Employee.AttendanceRecord AndAlso closure.xf.Employee.StartDate <= ws.Date AndAlso (closure.xf.Employee.TerminationDate Is Nothing OrElse closure.xf.Employee.TerminationDate > ws) AndAlso closure.xf.TKRecord Is Nothing AndAlso Not (wv.Any(Function(x) x.EmployeeNumber = closure.xf.Employee.EmployeeNumber) OrElse wu OrElse If(closure.xf.TKDAilyRecord Is Nothing, wz.EmployeeHasDefaultOffDay(closure.xf.Employee, closure.xf.Shift, ws), closure.xf.TKDAilyRecord.ScheduledVacationTypeCode = wt)) AndAlso wz.GetAttendanceMode(ww, closure.xf.Shift, ws) = TK.AttendanceMode.Attendance
                ' The nullable result is turned into a Boolean here, and an unknown result counts
                ' as not absent.
                Return isAbsent.GetValueOrDefault()
            End Function

            Friend Class co
                Public xd As Employee
            End Class

            Friend Class cp
                Public xe As bk(Of bi(Of Employee, TKDailySheet), TKShift)
            End Class

            Friend Class cq
                Public xf As cm(Of Employee, TKDailySheet, TKShift, TKRecord)
            End Class

        End Class

        Friend Class cr
            Public xg As DateTime
        End Class

        Friend Class cs
            Public xh As String
            Public xi As String
        End Class

        Partial Friend Class cx
            Public xz As String
            Public ya As DateTime
            Public yb As DateTime
            Public yc As String
            Public yd As String
            Public ye As Boolean
            Public yf As IQueryable(Of EmployeeVacation)
            Public yg As String
            Public yh As IQueryable(Of TKShift)
            Public yi As DateTime
            Public yj As IST

            Public yk As IQueryable(Of TKDailySheet)
            Public yl As IOrderedQueryable(Of TKRecord)


            Public ym As TK

            Public Function yn(employee As Employee) As bi(Of Employee, TKDailySheet)
                Dim closure As New cy()
                closure.yv = employee
                ' The sheet is Nothing when the employee has no daily sheet; xc then uses the
                ' default off-day rule.
                Return New bi(Of Employee, TKDailySheet)(closure.yv, yk.Where(Function(x) x.EmployeeNumber = closure.yv.EmployeeNumber).FirstOrDefault())
            End Function

            Public Function yo(b As ct(Of bi(Of Employee, TKDailySheet), String)) As bk(Of ct(Of bi(Of Employee, TKDailySheet), String), TKShift)
                Dim closure As New cz()
                closure.yw = b
                ' FirstOrDefault leaves the shift as Nothing when no shift code matches.
                Return New bk(Of ct(Of bi(Of Employee, TKDailySheet), String), TKShift)(closure.yw, yh.Where(Function(x) x.ShiftCode = closure.yw.ShiftCode).FirstOrDefault())
            End Function

            Public Function yp(b As bk(Of ct(Of bi(Of Employee, TKDailySheet), String), TKShift)) As cu(Of bk(Of ct(Of bi(Of Employee, TKDailySheet), String), TKShift), DateTime)
                ' Only the shift's hour and minute are kept, on ya's date; an end of 17:45:30
                ' becomes 17:45:00 that day. b.Shift must not be Nothing here.
                Return New cu(Of bk(Of ct(Of bi(Of Employee, TKDailySheet), String), TKShift), DateTime)(b, New DateTime(ya.Year, ya.Month, ya.Day, b.Shift.EndTime.Hour, b.Shift.EndTime.Minute, 0))
            End Function

            Public Function ys(b As cw(Of Employee, TKDailySheet, String, TKShift, DateTime, TKRecord, TKRecord)) As Boolean
                Dim closure As New dc()
                closure.yz = b
                ' Only a finished departure counts: it needs an EndDate and must start at or after
                ' yi. Vacation, wu and off days rule the employee out first.
                Dim hasDeparture As Boolean = Not yf.Any(Function(x) x.EmployeeNumber = closure.yz.employee.EmployeeNumber) AndAlso Not ye AndAlso Not If(closure.yz.TKDailyRecord Is Nothing, ym.EmployeeHasDefaultOffDay(closure.yz.employee, closure.yz.Shift, ya), closure.yz.TKDailyRecord.ScheduledVacationTypeCode = yc) AndAlso closure.yz.LastDepature IsNot Nothing AndAlso closure.yz.LastDepature.StartDate >= yi AndAlso closure.yz.LastDepature.EndDate.HasValue
                If hasDeparture Then
                    Dim isEarly As Object
                    ' yg is parsed as a number, so text that is not numeric throws here; only the
                    ' value 2 takes the floating-shift check.
                    If CDbl(yg) <> 2 Then
                        ' A missing arrival is passed as DateTime.MinValue, never Nothing.
                        isEarly = ym.IsEmployeeEarlyDepature(yj, closure.yz.Shift, closure.yz.LastDepature.EndDate.Value, If(closure.yz.LastArrival Is Nothing, DateTime.MinValue, closure.yz.LastArrival.StartDate), yb)
                    Else
                        isEarly = CObj(ym.IsEmployeeEarlyDepatureFloatingShift(closure.yz.Shift, closure.yz.employee.EmployeeNumber, closure.yz.LastDepature.StartDate, closure.yz.LastDepature.EndDate.Value, If(closure.yz.LastArrival Is Nothing, DateTime.MinValue, closure.yz.LastArrival.StartDate), yb))
                    End If
                    ' Both branches store their result as Object, so CBool converts it back before
                    ' the test.
                    If CBool(isEarly) Then
                        Return True
                    End If
                End If
                Return False
            End Function

            Public Function yt(b As cw(Of Employee, TKDailySheet, String, TKShift, DateTime, TKRecord, TKRecord)) As bs(Of cw(Of Employee, TKDailySheet, String, TKShift, DateTime, TKRecord, TKRecord), BasicDetails)
                Dim details As New BasicDetails With {
                    .ClusterCode = xz,
                    .PropertyCode = yd,
                    .EmployeeNumber = b.employee.EmployeeNumber,
                    .EmployeeShortName = b.employee.EmployeeShortName,
                    .EmployeeShortNameAlternate = b.employee.EmployeeShortNameAlternate,
                    .EmployeeStandardName = b.employee.EmployeeStandardName,
                    .EmployeeStandardNameAlternate = b.employee.EmployeeStandardNameAlternate,
                    .EmployeeFullName = b.employee.EmployeeFullName,
                    .EmployeeFullNameAlternate = b.employee.EmployeeFullNameAlternate
                }
                Return New bs(Of cw(Of Employee, TKDailySheet, String, TKShift, DateTime, TKRecord, TKRecord), BasicDetails)(b, details)
            End Function

        End Class
    End Class
End Namespace
