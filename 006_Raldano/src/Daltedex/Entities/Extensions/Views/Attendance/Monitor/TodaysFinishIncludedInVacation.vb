Namespace Daltedex.Entities.Extensions.Views.Attendance.Monitor
''' <summary>
''' An employee who finished today's attendance and then went into a vacation; FromDate is where
''' the attendance ended and ToDate the end of the sheet.
''' </summary>
Public Class TodaysFinishIncludedInVacation
    Inherits MainDetails

    Public Property FromDate As Date?
    Public Property ToDate As Date?

End Class
End Namespace
