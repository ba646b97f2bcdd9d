' Holds one device's settings and its links to employees, records, error logs, leave keys and
' other devices. The constructor sets each of the seven Boolean flags and fills each of the six
' collections before a caller gets the object. A new device therefore starts active, with empty
' relationship sets rather than Nothing. No member here validates or computes anything; all values
' come from callers.
Namespace Bayan.Entities
Public Class TKDevice

    Public Sub New()
        ForEntry = False
        ForAccess = False
        ForTK = False
        ForCafeteriaAccess = False
        UseLeaveKeys = False
        ' Active is the only flag that starts True. The other False assignments restate the
        ' Boolean default but make the starting state explicit.
        Active = True
        Magnetic = False
        ' Starting each collection as an empty HashSet lets callers Add to a new device without a
        ' null check.
        TKDeviceEmployees = New HashSet(Of TKDeviceEmployee)
        TKDevices_ExitDeviceNumber = New HashSet(Of TKDevice)
        TKRecords_EndDeviceNumber = New HashSet(Of TKRecord)
        TKRecords_StartDeviceNumber = New HashSet(Of TKRecord)
        TKErrorLogs = New HashSet(Of TKErrorLog)
        TKDeviceLeaveKeys = New HashSet(Of TKDeviceLeaveKey)
    End Sub

    Public Property ClusterCode As String
    Public Property DeviceNumber As Integer
    Public Property DeviceName As String
    Public Property DeviceNameAlternate As String
    Public Property LocationID As Integer
    Public Property DeviceTypeCode As String
    Public Property DirectionCode As String
    Public Property RevDir1 As Date?
    Public Property RevDir2 As Date?
    Public Property RevDir3 As Date?
    Public Property IPAddress As String
    Public Property TerminalNumber As Integer?
    Public Property ForEntry As Boolean
    Public Property ForAccess As Boolean
    Public Property ForTK As Boolean
    Public Property ForCafeteriaAccess As Boolean
    Public Property UseLeaveKeys As Boolean
    Public Property Active As Boolean
    ''' <summary>
    ''' ExitDeviceNumber is nullable, so Nothing means no exit device number is set. ExitDevice and
    ''' TKDevices_ExitDeviceNumber both hold TKDevice, so devices link to other devices of the same
    ''' type.
    ''' </summary>
    Public Property ExitDeviceNumber As Integer?
    Public Property MessageTime As Double?
    Public Property LockOpenTime As Double?
    Public Property Magnetic As Boolean
    Public Property ClockWait As Integer?
    ''' <summary>
    ''' These three integers are not nullable, so an unset value reads 0 and can't be told apart
    ''' from an explicit 0. ClockWait and TKInterfaceID are nullable and can tell those two cases
    ''' apart.
    ''' </summary>
    Public Property TotalRecordLength As Integer
    Public Property TKRecordPosition As Integer
    Public Property TKRecordLength As Integer
    Public Property TKCommonRecord As String
    Public Property TKDrive As String
    Public Property PrinterName As String
    Public Property UserName As String
    Public Property UserPassword As String
    Public Property TKInterfaceID As Integer?

    Public Overridable Property TKDeviceEmployees As ICollection(Of TKDeviceEmployee)
    Public Overridable Property TKDevices_ExitDeviceNumber As ICollection(Of TKDevice)
    Public Overridable Property ExitDevice As TKDevice
    Public Overridable Property TKDeviceType As TKDeviceType
    Public Overridable Property TKDirection As TKDirection
    Public Overridable Property TKLocation As TKLocation
    ''' <summary>
    ''' Two TKRecord collections hold the same record type in two roles, split by the End/Start
    ''' suffix.
    ''' </summary>
    Public Overridable Property TKRecords_EndDeviceNumber As ICollection(Of TKRecord)
    Public Overridable Property TKRecords_StartDeviceNumber As ICollection(Of TKRecord)
    Public Overridable Property TKErrorLogs As ICollection(Of TKErrorLog)
    Public Overridable Property TKDeviceLeaveKeys As ICollection(Of TKDeviceLeaveKey)
    Public Overridable Property TKInterface As TKInterface

End Class
End Namespace
