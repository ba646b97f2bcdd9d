Namespace Daltedex.Entities.Extensions.Views.Attendance.Monitor
''' <summary>
''' An employee whose sheet for today falls in a vacation, with the period it covers.
''' </summary>
Public Class IncludedInTodaysVacation
    Inherits MainDetails

    Public Property FromDate As Date?
    Public Property ToDate As Date?

End Class
End Namespace
