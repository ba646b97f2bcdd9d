' Wraps the HR employee-profile attendance details and adds attendance flags and timekeeping codes
' alongside them.
Namespace Bayan.Entities.Extensions.Views.Attendance.EmployeeProfile
Public Class AttendanceDetails
    Public Sub New()
        ' Built up front, so a new instance never starts with MainAttendance as Nothing.
        MainAttendance = New Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.AttendanceDetails()
    End Sub
    Public Property MainAttendance() As HR.EmployeeProfile.AttendanceDetails
    Public Property AttendanceRecord() As Boolean
    Public Property ExcludeFromAttendanceSheet() As Boolean
    Public Property TKNumber() As String
    Public Property TKNumber2() As String
    Public Property TKShortCode() As String
    Public Property CommonCode() As String

End Class
End Namespace
