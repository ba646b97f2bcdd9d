' Data holder for one Scouter device in a cluster, tied to a location by LocationID. It carries
' the device's network address, terminal number, direction code, flags for the uses it serves,
' timing values, record layout positions, drive, printer and login values. Optional values such as
' the RevDir dates, terminal, exit device, times, clock wait and interface are Nullable. The
' record lengths and positions are plain Integers and read as 0 until set.
Namespace Bayan.Entities.Extensions.Views.Setup.Scouter

    Public Class Device
        Public Property ClusterCode As String
        Public Property DeviceNumber As Integer
        Public Property DeviceName As String
        Public Property DeviceNameAlternate As String
        Public Property LocationID As Integer
        Public Property DeviceTypeCode As String
        Public Property DirectionCode As String
        Public Property RevDir1 As DateTime?
        Public Property RevDir2 As DateTime?
        Public Property RevDir3 As DateTime?
        Public Property IPAddress As String
        Public Property TerminalNumber As Integer?
        Public Property ForEntry As Boolean
        Public Property ForAccess As Boolean
        Public Property ForTK As Boolean
        Public Property ForCafeteriaAccess As Boolean
        Public Property UseLeaveKeys As Boolean
        Public Property Active As Boolean
        Public Property ExitDeviceNumber As Integer?
        Public Property MessageTime As Double?
        Public Property LockOpenTime As Double?
        Public Property Magnetic As Boolean
        Public Property ClockWait As Integer?
        Public Property TotalRecordLength As Integer
        Public Property TKRecordPosition As Integer
        Public Property TKRecordLength As Integer
        Public Property TKCommonRecord As String
        Public Property TKDrive As String
        Public Property PrinterName As String
        Public Property UserName As String
        Public Property UserPassword As String
        Public Property InterfaceID As Integer?
    End Class

End Namespace
