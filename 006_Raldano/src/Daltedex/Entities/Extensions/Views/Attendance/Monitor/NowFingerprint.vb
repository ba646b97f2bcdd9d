Namespace Daltedex.Entities.Extensions.Views.Attendance.Monitor
''' <summary>
''' An employee checked in now: the first arrival of today's sheet, its leave type, and the arrival
''' and leave times that the shift expects.
''' </summary>
Public Class NowFingerprint
    Inherits MainDetails

    Public Property VacationTypeCode As String
    Public Property VacationTypeNameAlternate As String
    Public Property ExpectedArrivalTime As Date?
    Public Property ExpectedLeaveTime As Date?

End Class
End Namespace
