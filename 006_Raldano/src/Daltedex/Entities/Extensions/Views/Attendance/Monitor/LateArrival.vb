' Late arrival row: MainDetails plus expected arrival time and latency.
Namespace Daltedex.Entities.Extensions.Views.Attendance.Monitor
Public Class LateArrival
    Inherits MainDetails


    Public Property ExpectedArrivalTime As Date
    Public Property Latency As TimeSpan

End Class
End Namespace
