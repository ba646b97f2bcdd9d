Namespace Daltedex.Entities.Extensions.Views.Attendance.Monitor
''' <summary>
''' An employee on a mission on the next day's sheet, with the mission's destination and period.
''' </summary>
Public Class TomorrowMission
    Inherits MainDetails

    Public Property MissionName As String
    Public Property MissionNameAlternate As String
    Public Property FromDate As Date?
    Public Property ToDate As Date?

End Class
End Namespace
