Namespace Daltedex.Entities.Extensions.Views.Attendance.Monitor
''' <summary>
''' An employee who left before the shift end: the check-out is the shift's end time and the
''' expected arrival the shift's start time on the day asked for.
''' </summary>
Public Class ImmediateLeave
    Inherits MainDetails

    Public Property ExpectedArrivalTime As Date
    Public Property Latency As TimeSpan

End Class
End Namespace
