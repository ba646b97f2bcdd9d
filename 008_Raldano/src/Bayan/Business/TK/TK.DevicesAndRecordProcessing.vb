' Turns raw time-clock punches into attendance and leave records held in an in-memory list, and
' looks up a cluster's devices by direction code. ProcessBuildInRecord parses the punch date,
' checks the employee and the device, then hands a single, non-full punch to ProcessTKRecord.
' ProcessTKRecord builds the new record through GetTkNewRecord and, depending on the record kind,
' either closes a matching open record through CloseRecord or appends the new record to
' TKRecordsList. Validation failures go to TKSummaryList, with TKRecordString identifying the
' punch, and TKRecordsList is the shared state that every step reads and changes.
Imports Raldano.Core
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Business
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Business.ST

Namespace Bayan.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase

#Region "Private Functions"
        ''' <summary>
        ''' Returns the number of the first device in the cluster whose DirectionCode equals the
        ''' given code, as text, or Nothing when no device matches, so callers must check for
        ''' Nothing before using the result.
        ''' </summary>
        Private Function GetDeviceNumber(ClusterCode As String, DirectionCode As String) As String
            Dim tKDevice As TKDevice = (From s In GetTKDevices(ClusterCode) Where s.DirectionCode = DirectionCode).FirstOrDefault
            If tKDevice Is Nothing Then Return Nothing
            Dim DeviceNumber As Integer = tKDevice.DeviceNumber
            Return DeviceNumber.ToString
        End Function
        Private Function GetInOutDevices(ClusterCode As String) As List(Of TKDevice)
            ' E and X codes are kept together here, while GetInDevices and GetOutDevices below
            ' filter the same device list by one code each; an empty list comes back when the
            ' cluster has no such device.
            Dim InOutDeviceNumbers As List(Of TKDevice) = (From s In GetTKDevices(ClusterCode) Where s.DirectionCode = "E" OrElse s.DirectionCode = "X").ToList
            Return InOutDeviceNumbers
        End Function
        Private Function GetInDevices(ClusterCode As String) As List(Of TKDevice)
            Dim InOutDeviceNumbers As List(Of TKDevice) = (From s In GetTKDevices(ClusterCode) Where s.DirectionCode = "E").ToList
            Return InOutDeviceNumbers
        End Function
        Private Function GetOutDevices(ClusterCode As String) As List(Of TKDevice)
            Dim InOutDeviceNumbers As List(Of TKDevice) = (From s In GetTKDevices(ClusterCode) Where s.DirectionCode = "X").ToList
            Return InOutDeviceNumbers
        End Function
        ''' <summary>
        ''' Returns False as soon as a date, employee or device check fails, and True otherwise,
        ''' including when ProcessTKRecord ends up adding nothing. The function declares no return
        ''' type, so the Boolean comes back as Object.
        ''' </summary>
        Private Function ProcessBuildInRecord(ClusterCode As String, PropertyCode As String, DateStr As String, DateFormat As String, TKNumber As String, DeviceNumber As String, RecordType As String, InRecordCode As String, OutRecordCode As String, TKRecordsList As List(Of TKRecords), TKSummaryList As List(Of TKSummary))
            Log.WriteEntry("Start with ClusterCode: " & ClusterCode & ", DateStr: " & DateStr & ", DateFormat: " & DateFormat & ", TKNumber: " & TKNumber & ", DeviceNumber: " & DeviceNumber & ", RecordType: " & RecordType & ", InRecordCode: " & InRecordCode & ", OutRecordCode: " & OutRecordCode)
            Dim RecordDate As Date
            Dim emp As Employee
            Dim TKEmpNumber As String
            ' Built once so every validation reports the same raw punch text; for example, date
            ' text d, TK number 15 and device 3 give "d,15,3".
            Dim TKRecordString As String = DateStr & "," & TKNumber & "," & DeviceNumber
            TKEmpNumber = ""
            ' A non-empty DateFormat switches to strict parsing, and a failed format check returns
            ' False before any record work starts.
            If DateFormat <> "" Then
                'validate Date with DateFormat
                If Not ValidateDate(ClusterCode, PropertyCode, DateStr, DateFormat, TKSummaryList, TKRecordString) Then
                    Return False
                End If
                ' Nothing as the format provider means the current culture's rules apply;
                ' ValidateDate has already checked the text against this format.
                RecordDate = Date.ParseExact(DateStr, DateFormat, Nothing)
            Else
                ' Without a format, CDate parses using current culture rules and the milliseconds
                ' are then dropped, so a punch at 08:00:05.750 is stored as 08:00:05.
                RecordDate = CDate(DateStr)
                'remove ms
                RecordDate = New DateTime(RecordDate.Year, RecordDate.Month, RecordDate.Day, RecordDate.Hour, RecordDate.Minute, RecordDate.Second)
            End If
            If Not ValidateEmployeeByTKNumber(ClusterCode, PropertyCode, TKNumber, TKSummaryList, TKRecordString) Then
                Return False
            End If
            ' Reached only after ValidateEmployeeByTKNumber has passed, so an employee is expected
            ' to exist for this TK number.
            emp = GetEmployeeByTKNumber(ClusterCode, TKNumber)
            TKEmpNumber = emp.EmployeeNumber
            ' An empty device number skips device validation, so punches that carry no device can
            ' still be recorded.
            If DeviceNumber <> "" Then
                If Not ValidateDeviceByDeviceNumber(ClusterCode, PropertyCode, DeviceNumber, TKSummaryList, TKRecordString) Then
                    Return False
                End If
            End If
            ' A single punch is never a full record. EndDate and EndDeviceNumber are left as
            ' Nothing, and the leave list is empty, so a punch that is neither in nor out adds no
            ' record.
            ProcessTKRecord(TKRecordsList, PropertyCode, TKNumber, TKEmpNumber, RecordDate, Nothing, DeviceNumber, Nothing, ClusterCode, RecordType, False, InRecordCode, OutRecordCode, New List(Of TKInterfaceLeaf), False, TKSummaryList, TKRecordString)
            Log.WriteEntry("End")
            Return True
        End Function
        ''' <summary>
        ''' TKRecordsList is changed in place: records are appended or closed, never removed here.
        ''' The path depends on IsFullRecord and on WasClosed after GetTkNewRecord returns: non-full
        ''' and not closed is an attendance punch, non-full and closed is a leave punch, and full is
        ''' a complete in/out pair.
        ''' </summary>
        Private Sub ProcessTKRecord(ByRef TKRecordsList As List(Of TKRecords), PropertyCode As String, TKNumber As String, EmployeeNumber As String, StartDate As Date, EndDate As Date, StartDeviceNumber As String, EndDeviceNumber As String, ClusterCode As String, RecordType As String, IsFullRecord As Boolean, InRecordCode As String, OutRecordCode As String, TKInterfacesLeaves As List(Of TKInterfaceLeaf), DefaultDateOutToDateIn As Boolean, TKSummaryList As List(Of TKSummary), TKRecordString As String)
            'define the new Tk Record
            Dim NewTKRecord As New TKRecords
            Log.WriteEntry("Start")
            Dim OldTKRecord As TKRecords
            Dim WasClosed As Boolean
            Dim InterfaceLeave As TKInterfaceLeaf
            Dim OldLeaveTKRecord As TKRecords
            Dim LastAttendanceTkRecord As TKRecords
            'generate new TKRecord from the deviceNumber, TKNumber, EmployeeNumber, RecordDate, TKDevices, TKInterfacesLeaves
            NewTKRecord = GetTkNewRecord(ClusterCode, PropertyCode, TKNumber, EmployeeNumber, StartDate, EndDate, StartDeviceNumber, EndDeviceNumber _
                                         , RecordType, InRecordCode, OutRecordCode, TKInterfacesLeaves, IsFullRecord, DefaultDateOutToDateIn, WasClosed)
            If Not IsFullRecord Then
                If Not WasClosed Then
                    Log.WriteEntry("The TKrecord is Attendance - not Full Record, try to validate it")
                    If ValidateAttendaceNotFullRecords(ClusterCode, PropertyCode, TKRecordsList, NewTKRecord, InRecordCode, OutRecordCode, TKSummaryList, TKRecordString) Then
                        Log.WriteEntry("The TKrecord is Valid")

                        ' Finds the employee's record that covers the punch time, meaning it
                        ' started at or before the punch and is either still open (EndDate Nothing
                        ' or MinValue) or ends at or after it. For example, a record started at
                        ' 08:00 with no end matches a 17:00 punch and goes to CloseRecord; with no
                        ' match, the punch opens a new record.
                        OldTKRecord = (From s In TKRecordsList Where s.ClusterCode = ClusterCode And s.PropertyCode = PropertyCode And s.EmployeeNumber = EmployeeNumber _
                                       And s.StartDate <= NewTKRecord.StartDate And (s.EndDate = Date.MinValue Or (s.EndDate Is Nothing Or s.EndDate >= NewTKRecord.StartDate))).FirstOrDefault

                        If Not OldTKRecord Is Nothing Then
                            ' The last argument is False on this attendance path and True on both
                            ' leave paths below.
                            CloseRecord(ClusterCode, PropertyCode, NewTKRecord, OldTKRecord, InRecordCode, OutRecordCode, TKRecordsList, False)
                        Else
                            Log.WriteEntry("add new attendance record")
                            TKRecordsList.Add(NewTKRecord)
                        End If
                    End If
                Else
                    ' A leave punch is recognised when its in or out code matches a configured
                    ' leaf; with no match, this block adds nothing.
                    InterfaceLeave = (From s In TKInterfacesLeaves Where s.InRecordCode = NewTKRecord.InRecordCode Or s.OutRecordCode = NewTKRecord.OutRecordCode).FirstOrDefault
                    If Not InterfaceLeave Is Nothing Then
                        Log.WriteEntry("The TKrecord is Leave - not Full Record, try to validate it")
                        ' This block validates with kind "A" and the next block with kind "L";
                        ' both run in order for the same punch, and each may add a record when its
                        ' own validation passes.
                        If ValidateLeaveNotFullRecords(ClusterCode, PropertyCode, TKRecordsList, NewTKRecord, InterfaceLeave.InRecordCode, InterfaceLeave.OutRecordCode, "A", TKSummaryList, TKRecordString) Then
                            Log.WriteEntry("The TKrecord is Valid ...")
                            ' Takes the employee's first open record, whatever its codes, as the
                            ' attendance record to close before the leave record is appended.
                            LastAttendanceTkRecord = (From s In TKRecordsList Where s.ClusterCode = ClusterCode And s.PropertyCode = PropertyCode And s.EmployeeNumber = EmployeeNumber _
                                                           And (s.EndDate Is Nothing Or s.EndDate = Date.MinValue)).FirstOrDefault
                            'Close this leave which is not full record and it in with a leave full record
                            CloseRecord(ClusterCode, PropertyCode, NewTKRecord, LastAttendanceTkRecord, InRecordCode, OutRecordCode, TKRecordsList, True)
                            Log.WriteEntry("Auto Close last attendance record and add new leave record")
                            TKRecordsList.Add(NewTKRecord)
                        End If
                    End If
                    InterfaceLeave = (From s In TKInterfacesLeaves Where s.InRecordCode = NewTKRecord.InRecordCode Or s.OutRecordCode = NewTKRecord.OutRecordCode).FirstOrDefault
                    If Not InterfaceLeave Is Nothing Then
                        If ValidateLeaveNotFullRecords(ClusterCode, PropertyCode, TKRecordsList, NewTKRecord, InterfaceLeave.InRecordCode, InterfaceLeave.OutRecordCode, "L", TKSummaryList, TKRecordString) Then
                            ' Only an open record that carries the leaf's in or out code counts as
                            ' the leave to close here.
                            OldLeaveTKRecord = (From s In TKRecordsList Where s.ClusterCode = ClusterCode And s.PropertyCode = PropertyCode And s.EmployeeNumber = EmployeeNumber _
                                           And (s.EndDate Is Nothing Or s.EndDate = Date.MinValue) And (s.InRecordCode = InterfaceLeave.InRecordCode Or s.OutRecordCode = InterfaceLeave.OutRecordCode)).FirstOrDefault
                            Log.WriteEntry("Close last Leave record and open new attendance")
                            CloseRecord(ClusterCode, PropertyCode, NewTKRecord, OldLeaveTKRecord, InRecordCode, OutRecordCode, TKRecordsList, True)
                            ' Rebuilds the record as attendance: InRecordCode is passed as
                            ' RecordType and WasClosed as a literal False, while the start, end
                            ' and device values are copied from the leave punch, with a missing
                            ' EndDate becoming Date.MinValue through GetValueOrDefault.
                            NewTKRecord = GetTkNewRecord(NewTKRecord.ClusterCode, NewTKRecord.PropertyCode, NewTKRecord.TKNumber, NewTKRecord.EmployeeNumber, NewTKRecord.StartDate, NewTKRecord.EndDate.GetValueOrDefault, NewTKRecord.StartDeviceNumber, NewTKRecord.EndDeviceNumber _
                                                          , InRecordCode, InRecordCode, OutRecordCode, TKInterfacesLeaves, IsFullRecord, DefaultDateOutToDateIn, False)
                            TKRecordsList.Add(NewTKRecord)
                        End If
                    End If
                End If
            Else
                Log.WriteEntry("The TKrecord is Full Record, try to validate it")
                ' A full record already has both ends, so no open record is looked up or closed;
                ' it is appended only when ValidateAttendaceFullRecords accepts it.
                If ValidateAttendaceFullRecords(ClusterCode, PropertyCode, TKRecordsList, NewTKRecord, DefaultDateOutToDateIn, EmployeeNumber, TKSummaryList, TKRecordString) Then
                    Log.WriteEntry("The TKrecord is Valid, Add this TK record")
                    TKRecordsList.Add(NewTKRecord)
                End If
            End If
        End Sub

#End Region
    End Class
End Namespace
