' GetSwipeDirection derives a swipe's direction from the employee's open time-keeping record, and
' VerifyDeviceDirection checks that direction against the device. UpdateEmployeeAttendance then
' applies the swipe by closing the open record, opening a new attendance or leave record, or both.
' New records pass through InsertDeviceTKRecord, which may move an early start up to the shift
' start, and then InsertTKRecord, which refuses a duplicate start. Closing goes through
' CloseTKRecord to UpdateTKRecord. Separately, AutoCloseTKRecords walks each property's open
' records and closes those open longer than the configured maximum hours, saving once at the end.
Option Strict Off

Imports System.Linq.Expressions
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Constants
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence
Imports Raldano.Core.Extensions
Imports System.Data.Entity
Imports Raldano.Core

Namespace Daltedex.Business.TK


    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

#Region "Public Methods"

        ''' <summary>
        ''' For each property of the location that has a maximum-hours setting, closes every open
        ''' record that has run at least that many hours as of now. All records share one swipe
        ''' time, taken once at the start, and the closes are followed by a single SaveChanges after
        ''' both loops.
        ''' </summary>
        Public Sub AutoCloseTKRecords(ClusterCode As String, LocationID As Integer) Implements ITK.AutoCloseTKRecords
            Dim vPropertiesList = GetLocationProperties(ClusterCode, LocationID)
            Dim vSwipeDate = Now
            For Each Prp In vPropertiesList
                ' A property whose setup has no maximum is skipped entirely, so its open records
                ' stay open however long they run.
                Dim vMaximumHours = GetST().GetScouterSetup(ClusterCode, Prp.PropertyCode).TKMaximumHours
                If vMaximumHours.HasValue Then
                    ' Only records started at or before the swipe time are checked. This keeps
                    ' GetTotalHours non-negative, so IsAutoCloseRequired does not throw
                    ' InvalidSwipeInDateException for a record stamped later than now.
                    For Each Record In GetOpenedTKRecords(ClusterCode, Prp.PropertyCode).Where(Function(T) T.StartDate <= vSwipeDate)
                        Dim vIsAutoCloseRequired = IsAutoCloseRequired(Record.EmployeeNumber,
                                                                       Record.StartDate,
                                                                       vSwipeDate, vMaximumHours)
                        If vIsAutoCloseRequired Then
                            ' Passing True for IsMaximumHoursAutoClose sends the record down
                            ' CloseTKRecord's maximum-hours branch, which updates it without
                            ' stamping the swipe time as its end.
                            CloseTKRecord(Record, vSwipeDate, Record.Employee.TKNumber, Nothing, True, False)
                        End If
                    Next
                End If
            Next
            SaveChanges()
        End Sub

#End Region

#Region "TK Private Methods"

        ''' <summary>
        ''' Checks a raw device swipe in a fixed order and throws on the first failure. Format
        ''' checks come first: cluster, TK number, date, direction "0" or "1", optional function key
        ''' "2" to "4", and device number. Only after they all pass does it look up the cluster, the
        ''' device and the employee with that TK number.
        ''' </summary>
        Private Sub ValidateScouterParameters(ClusterCode As String,
                                              TheDate As Date,
                                              DirectionCode As String,
                                              TKNumber As String,
                                              DeviceNumber As String,
                                              FunctionKey As String)
            Dim vEntityName As String
            If String.IsNullOrWhiteSpace(ClusterCode) Then
                Throw New InvalidParameterException(GetPropertyName(Of TKRecord, String)(Function(T) T.ClusterCode))
            ElseIf String.IsNullOrWhiteSpace(TKNumber) Then
                Throw New InvalidParameterException("TKNumber")
            ElseIf TheDate = Nothing Then
                Throw New InvalidParameterException("Date")
            ElseIf String.IsNullOrWhiteSpace(DirectionCode) Then
                Throw New InvalidParameterException("DirectionCode")
            ElseIf DirectionCode <> "0" And DirectionCode <> "1" Then
                Throw New InvalidParameterException("DirectionCode")
            End If
            ' An empty or blank function key is allowed and skips this check; only a supplied key
            ' must be one of the three leave keys.
            If Not String.IsNullOrWhiteSpace(FunctionKey) Then
                If FunctionKey <> "2" And FunctionKey <> "3" And FunctionKey <> "4" Then
                    Throw New InvalidParameterException("FunctionKey")
                End If
            End If
            If String.IsNullOrWhiteSpace(DeviceNumber) Then
                Throw New InvalidParameterException("DeviceNumber")
            End If
            If GetST().GetCluster(ClusterCode) Is Nothing Then
                vEntityName = New Raldano.Daltedex.Entities.Extensions.AnonymousTypes.EntityType(GetType(Cluster).Name).EntityName
                Throw New EntityNotExistException(vEntityName)
            End If
            ' CInt turns the device number text into the integer the device lookup takes.
            If GetTKDevice(ClusterCode, CInt(DeviceNumber)) Is Nothing Then
                vEntityName = New Raldano.Daltedex.Entities.Extensions.AnonymousTypes.EntityType(GetType(Entities.TKDevice).Name).EntityName
                Throw New EntityNotExistException(vEntityName)
            End If
            If GetEmployeeByTKNumber(ClusterCode, TKNumber) Is Nothing Then
                vEntityName = New Raldano.Daltedex.Entities.Extensions.AnonymousTypes.EntityType(GetType(Employee).Name).EntityName
                Throw New EntityNotExistException(vEntityName)
            End If
        End Sub

        ''' <summary>
        ''' Throws LeaveKeyNotMappingException unless a vacation type of the property is mapped to
        ''' the given key: key "2" looks for TKFunctionKey "B", "3" for "C", and "4" for "D". Any
        ''' other key, including none, leaves the type empty and throws. If more than one type
        ''' matches, SingleOrDefault throws instead.
        ''' </summary>
        Private Sub VerifyLeaveKeyMapping(ClusterCode As String,
                                          PropertyCode As String,
                                          FunctionKey As String)
            Dim [type] As VacationType = Nothing
            Select Case FunctionKey
                Case "2"
                    [type] = GetST().GetVacationTypes(ClusterCode, PropertyCode).Where(
                        Function(tp) tp.TKFunctionKey = "B").SingleOrDefault()
                Case "3"
                    [type] = GetST().GetVacationTypes(ClusterCode, PropertyCode).Where(Function(tp) tp.TKFunctionKey = "C").SingleOrDefault()
                Case "4"
                    [type] = GetST().GetVacationTypes(ClusterCode, PropertyCode).
                        Where(Function(tp) tp.TKFunctionKey = "D").SingleOrDefault()
            End Select
            If [type] Is Nothing Then
                Throw New LeaveKeyNotMappingException()
            End If
        End Sub


        ''' <summary>
        ''' Applies a swipe to the employee's open record, which may be Nothing, according to the
        ''' swipe direction and whether it is an attendance ("A") or leave ("L") transaction. New
        ''' records are inserted with Commit False. A direction of None, a swipe-out with no open
        ''' record, or any other transaction code falls through without change.
        ''' </summary>
        Private Sub UpdateEmployeeAttendance(ClusterCode As String,
                                             PropertyCode As String,
                                             EmployeeNumber As String,
                                             TKNumber As String,
                                             SwipeDrection As SwipeDirection,
                                             ByRef TKRecord As TKRecord,
                                             FunctionKey As String,
                                             SwipeDate As Date,
                                             DeviceNumber As Integer,
                                             TransTypeCode As String,
                                             AdjustStartTime As Boolean,
                                             ShiftStartTime As Date,
                                             TKMaximumHours As Integer?,
                                             DoubleSwipeInterval As Integer?)
            Dim vVacationTypeCode As String = Nothing
            ' The vacation type code is resolved only for leave swipes. It stays Nothing for
            ' attendance, and is also Nothing when no vacation type maps the key.
            If TransTypeCode = "L" Then
                vVacationTypeCode = GetVacationTypeCodeByLeaveKey(ClusterCode, PropertyCode, FunctionKey)
            End If
            Select Case SwipeDrection
                Case SwipeDirection.SwipeIn
                    If TKRecord Is Nothing Then
                        If TransTypeCode = "A" Then
                            'Insert new TK Record
                            InsertDeviceTKRecord(ClusterCode, PropertyCode, EmployeeNumber, AdjustStartTime, SwipeDate, ShiftStartTime, DeviceNumber, "A", Nothing, False)
                        ElseIf TransTypeCode = "L" Then
                            ' A leave swipe-in needs an open record to end, so without one it is
                            ' refused.
                            Throw New NoInRecordException(EmployeeNumber)
                        End If
                    Else
                        Select Case TransTypeCode
                            Case "A"
                                'Throw exception because the employee previously swiped
                                Throw New HaveLeaveException("Employee:= " & EmployeeNumber)
                            ' The leave key must match the open record's vacation type, otherwise
                            ' HaveLeaveException is thrown. On a match, the open record is closed
                            ' at the swipe time and an attendance record opens from the same
                            ' swipe. VB string comparison treats Nothing and an empty string as
                            ' equal here.
                            Case "L"
                                If TKRecord.VacationTypeCode <> vVacationTypeCode Then
                                    Throw New HaveLeaveException("Employee:= " & EmployeeNumber)
                                End If
                                CloseTKRecord(TKRecord, SwipeDate, TKNumber, DeviceNumber, False, True)
                                InsertDeviceTKRecord(ClusterCode, PropertyCode, EmployeeNumber, AdjustStartTime, SwipeDate, ShiftStartTime, DeviceNumber, "A", Nothing, False)
                        End Select
                    End If


                Case SwipeDirection.SwipeOUT
                    If TKRecord IsNot Nothing Then
                        Select Case TransTypeCode
                            Case "A"
                                ' The double-swipe check runs only for attendance swipe-outs, so a
                                ' swipe-out too soon after the start is rejected before anything
                                ' is closed.
                                CheckDoubleSwipeInterval(TKRecord, SwipeDate, DoubleSwipeInterval)
                                CloseTKRecord(TKRecord, SwipeDate, TKNumber, DeviceNumber, False, True)
                            Case "L"
                                ' The open record is closed at the swipe time, and a leave record
                                ' carrying the mapped vacation type opens at that same time.
                                CloseTKRecord(TKRecord, SwipeDate, TKNumber, DeviceNumber, False, True)
                                InsertDeviceTKRecord(ClusterCode, PropertyCode, EmployeeNumber, AdjustStartTime, SwipeDate, ShiftStartTime, DeviceNumber, "L", vVacationTypeCode, False)
                        End Select
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Uses the same key-to-vacation-type mapping as VerifyLeaveKeyMapping, but returns the
        ''' vacation type code, or Nothing for an unmapped or unknown key, instead of throwing. With
        ''' no As clause it returns Object, which the caller's String variable takes by implicit
        ''' conversion under Option Strict Off.
        ''' </summary>
        Private Function GetVacationTypeCodeByLeaveKey(ClusterCode As String, PropertyCode As String, FunctionKey As String)
            Dim [type] As VacationType = Nothing
            Select Case FunctionKey
                Case "2"
                    [type] = GetST().GetVacationTypes(ClusterCode, PropertyCode).Where(
                        Function(tp) tp.TKFunctionKey = "B").SingleOrDefault()
                Case "3"
                    [type] = GetST().GetVacationTypes(ClusterCode, PropertyCode).Where(Function(tp) tp.TKFunctionKey = "C").SingleOrDefault()
                Case "4"
                    [type] = GetST().GetVacationTypes(ClusterCode, PropertyCode).Where(Function(tp) tp.TKFunctionKey = "D").SingleOrDefault()
            End Select
            If [type] Is Nothing Then
                Return Nothing
            Else
                Return [type].VacationTypeCode
            End If
        End Function

        ''' <summary>
        ''' A device whose direction is "X" refuses swipe-ins, and one whose direction is "E"
        ''' refuses swipe-outs; any other device direction accepts both.
        ''' </summary>
        Private Sub VerifyDeviceDirection(SwipeDirection As SwipeDirection,
                                          DeviceDirection As String,
                                          FunctionKey As String)
            If SwipeDirection = SwipeDirection.SwipeIn AndAlso DeviceDirection = "X" Then
                Throw New SwipeInDeniedException("")
            ElseIf SwipeDirection = SwipeDirection.SwipeOUT AndAlso DeviceDirection = "E" Then
                Throw New SwipeOutDeniedException("")
            End If
        End Sub

        ''' <summary>
        ''' With no open record or an open leave record, the next swipe is in; with an open
        ''' attendance record, it is out. Any other transaction code yields None, which
        ''' UpdateEmployeeAttendance has no case for.
        ''' </summary>
        Private Function GetSwipeDirection(TKRecord As TKRecord) As SwipeDirection
            If TKRecord Is Nothing Then
                Return SwipeDirection.SwipeIn
            ElseIf TKRecord.TransTypeCode = "A" Then
                Return SwipeDirection.SwipeOUT
            ElseIf TKRecord.TransTypeCode = "L" Then
                Return SwipeDirection.SwipeIn
            Else
                Return SwipeDirection.None
            End If
        End Function

        ''' <summary>
        ''' Rejects a swipe made within DoubleSwipeInterval minutes of the record's start. For
        ''' example, start 08:00, swipe 08:03 and interval 5 give 3 &lt; 5, so it throws. Only
        ''' same-day pairs are checked, so start 23:58 and swipe 00:01 the next day pass, and a
        ''' missing interval disables the check.
        ''' </summary>
        Private Sub CheckDoubleSwipeInterval(TKRecord As TKRecord, SwipeInDate As Date, DoubleSwipeInterval As Integer?)
            If SwipeInDate.Date = TKRecord.StartDate.Date Then
                If DoubleSwipeInterval.HasValue Then
                    If (SwipeInDate - TKRecord.StartDate).TotalMinutes < DoubleSwipeInterval Then
                        Throw New DoubleSwipeException("Employee=" & TKRecord.EmployeeNumber & ", Swipe in date=" & SwipeInDate.ToString)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Works out the start time of a device-created record and inserts it open: no end date or
        ''' end device, not closed, not auto closed, no creator, and created now.
        ''' </summary>
        Private Sub InsertDeviceTKRecord(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AdjustStartDate As Boolean,
                                   StartDate As Date, ShiftStartDate As Date, DeviceNumber As Integer,
                                   TransTypeCode As String, VacationTypeCode As String, Optional Commit As Boolean = True)
            Dim vShiftStartDate As DateTime
            ' With adjustment on, an early attendance swipe is moved up to the shift start on the
            ' swipe's own day. A swipe at 07:50 with shift 08:00 starts at 08:00, while a swipe at
            ' 08:10 keeps 08:10. Only the shift time's hour and minute are used, and leave records
            ' are never moved.
            If AdjustStartDate Then
                Dim temp = New Date(StartDate.Year, StartDate.Month, StartDate.Day, ShiftStartDate.Hour, ShiftStartDate.Minute, 0)
                If StartDate < temp AndAlso TransTypeCode = "A" Then
                    vShiftStartDate = temp
                Else
                    vShiftStartDate = StartDate
                End If
            Else
                vShiftStartDate = StartDate
            End If
            InsertTKRecord(ClusterCode, PropertyCode, EmployeeNumber, TransTypeCode, vShiftStartDate, Nothing, VacationTypeCode, DeviceNumber, Nothing, False, False, Nothing, Now, Commit)
        End Sub

        ''' <summary>
        ''' Gives the hours between the two dates as a Decimal, negative when the end is earlier;
        ''' 08:00 to 17:30 gives 9.5.
        ''' </summary>
        Private Function GetTotalHours(StartDate As Date, EndDate As Date) As Decimal
            Return New Decimal((EndDate - StartDate).TotalHours)
        End Function

        ''' <summary>
        ''' Returns True once the record has been open for at least TKMaximumHours. A record started
        ''' at 20:00 with a maximum of 12 returns True at 09:00 the next day (13 hours). A swipe
        ''' earlier than the record's start throws InvalidSwipeInDateException.
        ''' </summary>
        Private Function IsAutoCloseRequired(EmployeeNumber As String, TKRecordDate As Date, SwipeDate As Date, TKMaximumHours As Integer?) As Boolean
            Dim vTotalHours = GetTotalHours(TKRecordDate, SwipeDate)
            If vTotalHours >= 0 Then 'the SwipeDate >= TKRecordDate --> the total hours >= 0
                ' Under Option Strict Off the nullable maximum converts to Boolean here, so a
                ' missing or zero maximum never triggers a close.
                If TKMaximumHours AndAlso vTotalHours >= CDec(TKMaximumHours) Then
                    'The record should be auto closed
                    Return True
                End If
            Else
                Throw New InvalidSwipeInDateException("Employee=" & EmployeeNumber & ", TK Record Date=" & TKRecordDate.ToString & ", Swipe In Date=" & SwipeDate.ToString)
            End If
            Return False
        End Function

        ''' <summary>
        ''' Closes a record through UpdateTKRecord, keeping its transaction type, start date, start
        ''' device and vacation type. An ordinary close passes the swipe time as end date, the end
        ''' device, and IsAutoClose. A maximum-hours close passes no end date or end device, and
        ''' True where the ordinary path passes False. A Nothing record throws NoInRecordException.
        ''' </summary>
        Private Sub CloseTKRecord(TKRecord As TKRecord,
                                  SwipeDate As Date,
                                  TKNumber As String,
                                  Optional DeviceNumber As Integer? = Nothing,
                                  Optional IsMaximumHoursAutoClose As Boolean = False,
                                  Optional IsAutoClose As Boolean = False)
            Dim vErrorMessage As String = ""
            If TKRecord Is Nothing Then
                Throw New NoInRecordException("")
            End If
            If IsMaximumHoursAutoClose Then
                Dim vTotalHours = GetTotalHours(TKRecord.StartDate, SwipeDate)
                vErrorMessage = "Record auto closed for employee " & " " & TKRecord.EmployeeNumber & ". Total hours = " & vTotalHours
                UpdateTKRecord(TKRecord, TKRecord.TransTypeCode, TKRecord.StartDate, Nothing, TKRecord.StartDeviceNumber, Nothing, TKRecord.VacationTypeCode, True, False, False)
            Else
                UpdateTKRecord(TKRecord, TKRecord.TransTypeCode, TKRecord.StartDate, SwipeDate, TKRecord.StartDeviceNumber, DeviceNumber, TKRecord.VacationTypeCode, False, IsAutoClose, False)
            End If
        End Sub


        ''' <summary>
        ''' Builds a record from the arguments and hands it to the TKRecord persistence class over
        ''' the shared DataContext, passing Commit through.
        ''' </summary>
        Private Sub InsertTKRecord(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TransTypeCode As String, StartDate As Date,
                                   EndDate As Date?, VacationTypeCode As String, StartDeviceNumber As Integer?, EndDeviceNumber As Integer?, Closed As Boolean,
                                   AutoClosed As Boolean, CreatedBy As Integer?, CreateOn As Date, Commit As Boolean)
            ' A record matching an existing one on cluster, property, employee, transaction type
            ' and start date is refused with DuplicateKeyException, so each start time is unique
            ' per employee and transaction type.
            If GetEmployeeTKRecord(ClusterCode, PropertyCode, EmployeeNumber, TransTypeCode, StartDate) IsNot Nothing Then
                Throw New DuplicateKeyException(GetPropertyName(Of TKRecord, Date)(Function(T) T.StartDate))
            End If
            Dim vTK As New TKRecord
            vTK.ClusterCode = ClusterCode
            vTK.PropertyCode = PropertyCode
            vTK.EmployeeNumber = EmployeeNumber
            vTK.TransTypeCode = TransTypeCode
            vTK.VacationTypeCode = VacationTypeCode
            vTK.StartDate = StartDate
            vTK.EndDate = EndDate
            vTK.StartDeviceNumber = StartDeviceNumber
            vTK.EndDeviceNumber = EndDeviceNumber
            vTK.Closed = Closed
            vTK.AutoClosed = AutoClosed
            vTK.CreatedBy = CreatedBy
            vTK.CreatedOn = CreateOn
            Dim vTKPrst As New Raldano.Daltedex.Persistence.DBContext.TKRecordPrst(DataContext)
            vTKPrst.Insert(vTK, Commit)
        End Sub

#End Region

    End Class
End Namespace
