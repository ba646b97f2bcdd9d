' Adds an expected departure time and a difference to MainDetails; FunctionsMaps has no sort map
' for it.
Namespace Daltedex.Entities.Extensions.Views.Attendance.Monitor
Public Class EarlyDeparture
    Inherits MainDetails

    Public Property ExpectedDepartrueTime As Date
    Public Property Difference As TimeSpan
End Class
End Namespace
