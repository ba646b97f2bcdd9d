Namespace Daltedex.Entities.Extensions.Views.Attendance.Monitor
''' <summary>
''' One admin unit with the number of its employees present now and the number absent.
''' </summary>
Public Class NowSectorFingerprint
    Public Property UnitID As Integer
    Public Property UnitName As String
    Public Property UnitNameAlternate As String
    Public Property SectorPresens As Integer
    Public Property SectorAbsence As Integer
End Class
End Namespace
