' One period of a shift for a cluster and property, with start and end times, break and paid
' flags, and an optional break number.
Namespace Bayan.Entities.Extensions.Views.Setup.Attendance
    Public Class ShiftPeriod
        Public Property ClusterCode() As String
        Public Property PropertyCode() As String
        Public Property ShiftCode() As String
        Public Property StartTime() As DateTime
        Public Property EndTime() As DateTime
        Public Property IsBreak() As Boolean
        Public Property IsPaid() As Boolean
        Public Property BreakNumber() As Nullable(Of Integer)
    End Class
End Namespace
