' Counts for a monitor summary: attendees, off duty, on leave, absentees and error log entries.
Namespace Bayan.Entities.Extensions.Views.Attendance.Monitor
Public Class Summary
    Public Property AttendeesCount As Integer
    Public Property OffDutyCount As Integer
    Public Property OnLeaveCount As Integer
    Public Property AbsenteesCount As Integer
    Public Property ErrorLogCount As Integer
End Class
End Namespace
