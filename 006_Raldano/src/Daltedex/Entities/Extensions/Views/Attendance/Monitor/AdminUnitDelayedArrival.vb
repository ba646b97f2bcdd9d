Namespace Daltedex.Entities.Extensions.Views.Attendance.Monitor
''' <summary>
''' One admin unit with the number of its employees on a timed shift today and how many of them
''' arrived late.
''' </summary>
Public Class AdminUnitDelayedArrival
    Public Property UnitID As Integer
    Public Property UnitName As String
    Public Property UnitNameAlternate As String
    Public Property EmployeesCount As Integer
    Public Property DelayedArrivalCount As Integer
End Class
End Namespace
