Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.TK

    ''' <summary>
    ''' The daily-sheet engine that SetAttendenceSheetProperities (TK.SetAttendanceSheetProperties) drives, and the attendance
    ''' import steps that ImportAttendanceData (TK.EmployeeRecordsShiftsAndImport) and the interface handlers (TK.NGAAndUserDefinedInterfaces, TK.BuiltInInterfacesAndFullRecordValidation)
    ''' call: writing the imported records, the fixed-size file interface and the Shaza interface.
    ''' </summary>
    Partial Public Class TK

#Region "Daily sheet"

        Dim SheetShifts_ As List(Of TKShift)
        Dim SheetRecords_ As List(Of TKRecord)
        Dim SheetEmployees_ As List(Of Employee)

        ''' <summary>
        ''' Loads once, for the property and the period that SetAttendenceSheetProperities set
        ''' (ClusterCode_, PropertyCode_, DateFrom_, DateTo_), what each sheet's calculation reads:
        ''' the property's shifts, its employees and their attendance and leave records (a record
        ''' belongs to the day it starts on; the day after DateTo_ is read for night shifts).
        ''' </summary>
        Private Sub SetCommonVeriables()
            Dim LastDate As Date = DateTo_.Date.AddDays(2)
            Dim FirstDate As Date = DateFrom_.Date
            SheetShifts_ = (From i In New TKShiftPrst(DataContext).GetAll Where i.ClusterCode = ClusterCode_ AndAlso i.PropertyCode = PropertyCode_).ToList
            SheetEmployees_ = (From i In New EmployeePrst(DataContext).GetAll Where i.ClusterCode = ClusterCode_ AndAlso i.PropertyCode = PropertyCode_).ToList
            SheetRecords_ = (From i In AttendenceRecordsdb.GetAll Where i.ClusterCode = ClusterCode_ AndAlso i.PropertyCode = PropertyCode_ AndAlso i.StartDate >= FirstDate AndAlso i.StartDate < LastDate).ToList
        End Sub

        ''' <summary>
        ''' Recalculates one daily sheet from its shift and the employee's records of its day:
        ''' arrival and departure, worked hours (closed attendance records, TransTypeCode "A"), leave
        ''' hours (records "L"), late/early arrival and departure against the shift, overtime,
        ''' deducted hours and the status: "V" a vacation day, "O" an off day (no shift, or the
        ''' shift's or employee's off day), "A" a day with attendance. A working day without any
        ''' attendance keeps no status; its scheduled hours are all deducted.
        ''' </summary>
        Private Sub UpdateEmployeeDailySheet(ByVal Sheet As TKDailySheet)
            Dim Day As Date = Sheet.TKDate.Date
            Dim Shift As TKShift = SheetShifts_.FirstOrDefault(Function(S) S.ShiftCode = Sheet.ShiftCode)
            Dim Employee As Employee = SheetEmployees_.FirstOrDefault(Function(E) E.EmployeeNumber = Sheet.EmployeeNumber)
            Dim DayRecords = SheetRecords_.Where(Function(R) R.EmployeeNumber = Sheet.EmployeeNumber AndAlso R.StartDate.Date = Day).OrderBy(Function(R) R.StartDate).ToList
            Dim Attendance = DayRecords.Where(Function(R) R.TransTypeCode = "A").ToList
            Dim ClosedAttendance = Attendance.Where(Function(R) R.EndDate.HasValue AndAlso R.EndDate.Value > R.StartDate).ToList

            Dim OffDay As Boolean = Shift Is Nothing OrElse (Employee IsNot Nothing AndAlso EmployeeHasDefaultOffDay(Employee, Shift, Day)) OrElse
                                    (Shift.Offday1.HasValue AndAlso Shift.Offday1.Value = Day.DayOfWeek) OrElse (Shift.Offday2.HasValue AndAlso Shift.Offday2.Value = Day.DayOfWeek)
            Dim OnVacation As Boolean = Not String.IsNullOrEmpty(Sheet.VacationTypeCode)
            Dim Scheduled As Decimal = If(OffDay OrElse OnVacation, Decimal.Zero, Shift.WorkingHours)

            Dim Worked As Decimal = Math.Round(CDec(ClosedAttendance.Sum(Function(R) (R.EndDate.Value - R.StartDate).TotalHours)), 2)
            Dim LeaveHours As Decimal = Math.Round(CDec(DayRecords.Where(Function(R) R.TransTypeCode = "L" AndAlso R.EndDate.HasValue AndAlso R.EndDate.Value > R.StartDate).Sum(Function(R) (R.EndDate.Value - R.StartDate).TotalHours)), 2)

            Sheet.ScheduledHours = Scheduled
            Sheet.TKHours = Worked
            Sheet.TotalLeaveHours = LeaveHours
            Sheet.ArrivalTime = If(Attendance.Count > 0, CType(Attendance.First.StartDate, Date?), Nothing)
            Sheet.DepartureTime = If(ClosedAttendance.Count > 0, ClosedAttendance.Max(Function(R) R.EndDate), Nothing)
            Sheet.LateArrivalHours = 0D
            Sheet.EarlyArrivalHours = 0D
            Sheet.EarlyDepartureHours = 0D
            Sheet.LateDepartureHours = 0D

            If Scheduled > 0 AndAlso Sheet.ArrivalTime.HasValue Then
                Dim ShiftStart As Date = Day.Add(Shift.StartTime.TimeOfDay)
                Dim ShiftEnd As Date = Day.Add(Shift.EndTime.TimeOfDay)
                If ShiftEnd <= ShiftStart Then ShiftEnd = ShiftEnd.AddDays(1)
                Sheet.LateArrivalHours = HoursBetween(ShiftStart, Sheet.ArrivalTime.Value)
                Sheet.EarlyArrivalHours = HoursBetween(Sheet.ArrivalTime.Value, ShiftStart)
                If Sheet.DepartureTime.HasValue Then
                    Sheet.EarlyDepartureHours = HoursBetween(Sheet.DepartureTime.Value, ShiftEnd)
                    Sheet.LateDepartureHours = HoursBetween(ShiftEnd, Sheet.DepartureTime.Value)
                End If
            End If
            Sheet.LateCome = Sheet.LateArrivalHours
            Sheet.EarlyLeave = Sheet.EarlyDepartureHours

            If Scheduled > 0 Then
                Sheet.OTHours = Math.Max(Decimal.Zero, Worked - Scheduled)
                Sheet.DeductedHours = Math.Max(Decimal.Zero, Scheduled - Worked - LeaveHours)
                Sheet.OffDayWork = 0D
            Else
                Sheet.OTHours = If(OnVacation, Decimal.Zero, Worked)
                Sheet.DeductedHours = 0D
                Sheet.OffDayWork = If(OffDay AndAlso Not OnVacation, Worked, Decimal.Zero)
            End If

            If OnVacation Then
                Sheet.TKDStatusCode = "V"
            ElseIf OffDay Then
                Sheet.TKDStatusCode = "O"
            ElseIf Attendance.Count > 0 Then
                Sheet.TKDStatusCode = "A"
            Else
                Sheet.TKDStatusCode = Nothing
            End If
        End Sub

        ''' <summary>The hours from one time to a later one; zero when the second is not later.</summary>
        Private Function HoursBetween(ByVal FromTime As Date, ByVal ToTime As Date) As Decimal
            Return If(ToTime > FromTime, Math.Round(CDec((ToTime - FromTime).TotalHours), 2), Decimal.Zero)
        End Function

#End Region

#Region "Attendance import"

        ''' <summary>
        ''' Writes the imported records: ChangeType "I" a new record, "U" a stored record (found by
        ''' employee, type and start) that was closed by a later punch; others are unchanged. A
        ''' Date.MinValue end is stored as no end. All is saved at once.
        ''' </summary>
        Private Sub AppendTKRecordsToDB(ByVal TKRecordsList As List(Of TKRecords))
            Dim TKRecorddb As New TKRecordPrst(DataContext)
            For Each Item In TKRecordsList.Where(Function(R) R.ChangeType = "I" OrElse R.ChangeType = "U")
                Dim Record = Item
                Dim Stored As TKRecord = Nothing
                If Record.ChangeType = "U" Then
                    Stored = TKRecorddb.GetAll.FirstOrDefault(Function(X) X.ClusterCode = Record.ClusterCode AndAlso X.PropertyCode = Record.PropertyCode AndAlso X.EmployeeNumber = Record.EmployeeNumber AndAlso X.TransTypeCode = Record.TransTypeCode AndAlso X.StartDate = Record.StartDate)
                End If
                If Stored Is Nothing Then
                    Stored = New TKRecord With {.ClusterCode = Record.ClusterCode, .PropertyCode = Record.PropertyCode, .EmployeeNumber = Record.EmployeeNumber,
                                                .TransTypeCode = Record.TransTypeCode, .StartDate = Record.StartDate, .VacationTypeCode = Record.VacationTypeCode,
                                                .StartDeviceNumber = ToDeviceNumber(Record.StartDeviceNumber), .CreatedOn = Date.Now}
                    TKRecorddb.Insert(Stored, False)
                Else
                    Stored.LastModifiedOn = Date.Now
                End If
                Stored.EndDate = If(Record.EndDate.HasValue AndAlso Record.EndDate.Value <> Date.MinValue, Record.EndDate, Nothing)
                Stored.EndDeviceNumber = ToDeviceNumber(Record.EndDeviceNumber)
                Stored.Closed = Record.Closed
                Stored.AutoClosed = Record.AutoClosed
                Record.ChangeType = ""
            Next
            TKRecorddb.Commit()
        End Sub

        Private Function ToDeviceNumber(ByVal DeviceNumber As String) As Integer?
            If String.IsNullOrEmpty(DeviceNumber) Then Return Nothing
            Return CInt(DeviceNumber)
        End Function

        ''' <summary>
        ''' Reads a file of fixed-width lines laid out by the interface details: each field starts at
        ''' its FieldPosition (1-based character) and is FieldSize characters long. The fields are
        ''' checked and used as in the delimited interface, and each line goes to ProcessTKRecord.
        ''' </summary>
        Private Sub HandleFixedSizeInterface(ByRef TKRecordsList As List(Of TKRecords), ClusterCode As String, InterfaceDetails As List(Of TKInterfaceDetail), IsFullRecord As Boolean, FilePath As String, PropertyCode As String, ByVal InRecordCode As String, ByVal OutRecordCode As String, TKInterfacesLeaves As List(Of TKInterfaceLeaf), DefaultDateOutToDateIn As Boolean, TKSummaryList As List(Of TKSummary))
            Log.WriteEntry("Start", System.Diagnostics.SourceLevels.Critical)
            If Not My.Computer.FileSystem.FileExists(FilePath) Then
                Log.WriteEntry("Interface file path : " & FilePath & " does not exists", System.Diagnostics.SourceLevels.Critical)
                Exit Sub
            End If
            Dim CallerPropertyCode As String = PropertyCode
            For Each ln As String In System.IO.File.ReadAllLines(FilePath)
                PropertyCode = CallerPropertyCode
                Try
                    If String.IsNullOrEmpty(ln) Then Continue For
                    Dim EmployeeNumber As String = "", TKNumber As String = "", InDevice As String = "", OutDevice As String = "", RecordType As String = ""
                    Dim InDate, OutDate As Date
                    Dim Valid As Boolean = True
                    For Each InterfaceDet As TKInterfaceDetail In InterfaceDetails
                        Dim Start As Integer = InterfaceDet.FieldPosition - 1
                        Dim Size As Integer = If(InterfaceDet.FieldSize, ln.Length - Start)
                        If Start < 0 OrElse Start + Size > ln.Length Then
                            AppendToSummaryLog(TKSummaryList, ln, "Invalid", "TK Record is shorter than TK interface details records")
                            Valid = False
                            Exit For
                        End If
                        Dim Value As String = ln.Substring(Start, Size).Trim
                        Select Case InterfaceDet.FieldValue
                            Case "EmployeeNumber"
                                Valid = ValidateEmployeeByEmployeeNumber(ClusterCode, PropertyCode, Value, TKSummaryList, ln)
                                If Valid Then
                                    EmployeeNumber = Value
                                    TKNumber = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber).TKNumber
                                End If
                            Case "TKNumber"
                                Valid = ValidateEmployeeByTKNumber(ClusterCode, PropertyCode, Value, TKSummaryList, ln)
                                If Valid Then
                                    TKNumber = Value
                                    Dim TheEmployee As Employee = GetEmployeeByTKNumber(ClusterCode, TKNumber)
                                    EmployeeNumber = TheEmployee.EmployeeNumber
                                    PropertyCode = TheEmployee.PropertyCode
                                End If
                            Case "Date", "DateIn"
                                Valid = ValidateDate(ClusterCode, PropertyCode, Value, InterfaceDet.FieldFormat, TKSummaryList, ln)
                                If Valid Then InDate = Date.ParseExact(Value, InterfaceDet.FieldFormat, Nothing)
                            Case "DateOut"
                                Valid = ValidateDate(ClusterCode, PropertyCode, Value, InterfaceDet.FieldFormat, TKSummaryList, ln)
                                If Valid Then OutDate = Date.ParseExact(Value, InterfaceDet.FieldFormat, Nothing)
                            Case "Device", "DeviceIn"
                                Valid = ValidateDeviceByDeviceNumber(ClusterCode, PropertyCode, Value, TKSummaryList, ln)
                                InDevice = Value
                            Case "DeviceOut"
                                Valid = ValidateDeviceByDeviceNumber(ClusterCode, PropertyCode, Value, TKSummaryList, ln)
                                OutDevice = Value
                            Case "RecordType"
                                Valid = ValidateRecordType(ClusterCode, PropertyCode, Value, TKSummaryList, ln, TKInterfacesLeaves, InRecordCode, OutRecordCode)
                                RecordType = Value
                        End Select
                        If Not Valid Then Exit For
                    Next
                    If Valid Then
                        ProcessTKRecord(TKRecordsList, PropertyCode, TKNumber, EmployeeNumber, InDate, OutDate, InDevice, OutDevice, ClusterCode, RecordType, IsFullRecord, InRecordCode, OutRecordCode, TKInterfacesLeaves, DefaultDateOutToDateIn, TKSummaryList, ln)
                    End If
                Catch ex As Exception
                    Log.WriteEntry("Error : " & ex.Message, System.Diagnostics.SourceLevels.Critical)
                    AppendToSummaryLog(TKSummaryList, ln, "Invalid", ex.Message)
                End Try
            Next
        End Sub

        ''' <summary>
        ''' The Shaza terminals export their punches as a file; its layout is the one given on the
        ''' interface (details, fixed size or delimiter), read by the user-defined interface
        ''' readers. False when the interface names no file or the file is missing.
        ''' </summary>
        Private Function HandleShazaInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
            If String.IsNullOrEmpty(TheInterface.FilePath) OrElse Not My.Computer.FileSystem.FileExists(TheInterface.FilePath) Then
                Log.WriteEntry("Interface file path : " & TheInterface.FilePath & " does not exists")
                Return False
            End If
            Dim InterfaceDetails As List(Of TKInterfaceDetail) = TheInterface.TKInterfaceDetails.ToList
            Dim TKInterfacesLeaves As List(Of TKInterfaceLeaf) = TheInterface.TKInterfaceLeaves.ToList
            If TheInterface.FixedSize OrElse String.IsNullOrEmpty(TheInterface.ImportDelimiter) Then
                HandleFixedSizeInterface(TKRecordsList, ClusterCode, InterfaceDetails, TheInterface.FullRecords, TheInterface.FilePath, PropertyCode, TheInterface.InRecordCode, TheInterface.OutRecordCode, TKInterfacesLeaves, TheInterface.DefaultDateOutToDateIn, TKSummaryList)
            Else
                HandleDelimiteredInterface(TKRecordsList, ClusterCode, InterfaceDetails, TheInterface.FullRecords, TheInterface.FilePath, PropertyCode, TheInterface.ImportDelimiter, TheInterface.InRecordCode, TheInterface.OutRecordCode, TKInterfacesLeaves, TheInterface.DefaultDateOutToDateIn, TKSummaryList)
            End If
            Return True
        End Function

#End Region

    End Class

End Namespace
