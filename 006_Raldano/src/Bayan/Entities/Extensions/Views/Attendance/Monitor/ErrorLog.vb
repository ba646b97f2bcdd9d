' Holds one device error log entry. It records when the entry was logged, the TK number and the
' employee's basic details, the device and the error code, and notes.
Namespace Bayan.Entities.Extensions.Views.Attendance.Monitor
Public Class ErrorLog
    Public Property LogDate As Date
    Public Property TKNumber As String
    Public Property EmployeeBasicDetails As HR.EmployeeProfile.BasicDetails
    ''' <summary>
    ''' Nullable like ErrorCode, so an entry can lack a device number.
    ''' </summary>
    Public Property DeviceNumber As Nullable(Of Integer)
    Public Property DeviceName As String
    Public Property DeviceNameAlternate As String
    Public Property ErrorCode As Nullable(Of Integer)
    Public Property ErrorDescription As String
    Public Property ErrorDescriptionAlternate As String
    Public Property Notes As String


End Class
End Namespace
