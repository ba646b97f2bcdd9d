' The Daltedex TK's helpers that the other Daltedex TK files call and do not hold, following
' the Bayan line's members of the same names in Daltedex's types: the Bayan files of part 008
' or the Bayan business project's own files (025), as named above each member. Where the Bayan member
' reads columns or setup members the Daltedex schema does not have, it is written in Daltedex's
' terms; this file is edited by hand.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Entities.Extensions
Imports System.Data.Entity
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Persistence
Imports System.Linq.Expressions
Imports Raldano.Core
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Imports Raldano.Daltedex.Entities.Extensions.SystemViews.Rights
Imports Raldano.Daltedex.Entities.Extensions.Constants

Namespace Daltedex.Business.TK

    Partial Public Class TK

        ' AccessDBConnect: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TKPartial.vb).
        Private Function AccessDBConnect(ByRef AccessDB As OleDbConnection, AccessDatabasePath As String, pmPassword As String) As Boolean
            ' Builds an OLE DB connection string for the database file at AccessDatabasePath and
            ' opens AccessDB with it. Any exception while building the string or opening the
            ' connection is caught and turned into False. The caller learns only that the file
            ' could not be opened, not why, so the reader's own log line is the only trace of the
            ' failure.
            Dim ConnectionString As String
            Try
                ' Persist Security Info is "True" only when a password is given. In VB a Nothing
                ' password compares equal to "", so Nothing also gives "False". The password text
                ' is appended after "Database Password=" either way.
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AccessDatabasePath & ";" & "Persist Security Info=" & IIf(pmPassword <> "", "True", "False") & ";" & "Jet OLEDB:Database Password=" & pmPassword
                ' An open connection is closed before its ConnectionString is replaced, because
                ' the string cannot be changed while the connection is open. This lets the same
                ' OleDbConnection object be pointed at another file by a second call.
                If AccessDB.State = ConnectionState.Open Then AccessDB.Close()
                AccessDB.ConnectionString = ConnectionString
                AccessDB.Open()
                ' Assigning to the function name sets the return value. True is reached only after
                ' Open has succeeded; any earlier throw jumps to the Catch.
                AccessDBConnect = True
            Catch ex As Exception
                AccessDBConnect = False
            End Try
        End Function


        ' AppendToErrorLog: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TKPartial.vb).
        Private Sub AppendToErrorLog(ClusterCode As String, PropertyCode As String, TKNumber As String, EmployeeNumber As String, DeviceNumber As String, ErrorCode As Constants.TKErrors, Notes As String)
            Dim MyDeviceNumber As Object
            ' The attendance setup of the cluster and property is read on every call. The row is
            ' written to the error log only when its DisableUserLogInTimekeepingInterface flag is
            ' True; otherwise the call ends after the device conversion with nothing recorded.
            Dim DisableUserLogonTKInterface As Boolean = GetST().GetAttendanceSetup(ClusterCode, PropertyCode).DisableUserLogInTimekeepingInterface
            ' An empty device number becomes Nothing, so the log entry carries no device. A
            ' Nothing DeviceNumber also takes this branch, since VB treats Nothing as equal to "".
            If DeviceNumber = "" Then
                MyDeviceNumber = Nothing
            Else
                ' CInt accepts numeric text and rounds it to a whole number. Text such as "A1"
                ' throws InvalidCastException out to the caller, so the error entry is then never
                ' written.
                MyDeviceNumber = CInt(DeviceNumber)
            End If
            If DisableUserLogonTKInterface = True Then
                ' The entry is stamped with Now, the time of logging, not the time of the punch
                ' being checked. The punch's TK number, employee number and device are stored with
                ' the TKErrors code and the note.
                InsertTKErrorLog(ClusterCode, PropertyCode, Now, TKNumber, EmployeeNumber, MyDeviceNumber, ErrorCode, Notes, False)
            End If
        End Sub


        ' AppendToSummaryLog: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TKPartial.vb).
        Private Sub AppendToSummaryLog(TKSummaryList As List(Of TKSummary), TKRecordString As String, Status As String, Notes As String, Optional RecordType As String = "", Optional DateString As String = "")
            ' Each call adds exactly one new TKSummary to the caller's list. The list is shared by
            ' a whole import run, so entries appear in the order the checks ran. TKRecordString is
            ' the key that ties an entry back to the punch or file line it describes.
            Dim TKSummary As New TKSummary
            With TKSummary
                .TKRecordString = TKRecordString
                .Status = Status
                .Notes = Notes
                .RecType = RecordType
            End With
            ' Status is the text the checks pass, "Invalid" or "Imported" in this code, and Notes
            ' carries the reason. RecordType is kept on the entry so the summary shows which code
            ' the punch used.
            TKSummaryList.Add(TKSummary)
        End Sub


        ' DeleteTkAttendenceRecord: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.DeleteAttendanceRecord.vb).
        Private Sub DeleteTkAttendenceRecord(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TransTypeCode As String, ByVal StartDate As Date, ByVal Commit As Boolean)

            Dim TKDailySheet As TKDailySheet
            Dim TKRecordMngr = New TKRecordPrst(DataContext)
            ' The record is found by its full key: cluster, property, employee, transaction type
            ' and exact start. SingleOrDefault gives Nothing when no record matches, and the
            ' method then does nothing at all. It throws if more than one record shares the key.
            Dim TKRecord = (From i In TKRecordMngr.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.EmployeeNumber = EmployeeNumber AndAlso i.TransTypeCode = TransTypeCode AndAlso i.StartDate = StartDate).SingleOrDefault

            If TKRecord Is Nothing Then
                'The TKRecord is not existed
            Else
                RecordUpdatedinClosedMonth(ClusterCode, PropertyCode, TKRecord.StartDate, TKRecord.EndDate)
                ' Transaction types "C" and "E" are compared case-insensitively and can never be
                ' deleted here. The exception is thrown before the daily sheet is looked up and
                ' before anything is changed.
                If TKRecord.TransTypeCode.ToLower = "C".ToString.ToLower OrElse TKRecord.TransTypeCode.ToLower = "E".ToString.ToLower Then
                    Throw New TKRecordCantDeleteAccessDoors
                End If
                'Here we have to get start and end time of current shift for this employee and set it as start date for tkdailysheet
                Dim TKDailySheetMngr = New TKDailySheetPrst(DataContext)
                ' The employee and its current TKShift are needed only to decide which TK date the
                ' record belongs to. A missing employee, or an employee with no shift, makes these
                ' lines throw NullReferenceException before any deletion.
                Dim EmployeeRecord = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
                Dim CurrentShift = EmployeeRecord.TKShift
                Dim CurrentShiftStartTime = CurrentShift.StartTime.TimeOfDay
                Dim CurrentShicftEndTime = CurrentShift.EndTime.TimeOfDay

                ' By default the record belongs to the daily sheet of its own calendar date. Only
                ' a shift that crosses midnight can move it to the day before.
                Dim TKDate As Date = StartDate.Date
                ' A shift whose start and end fall on different days crosses midnight. A record in
                ' the early hours of one day may then belong to the sheet of the previous day,
                ' when that shift began.
                If Not CurrentShift.StartTime.Day = CurrentShift.EndTime.Day Then
                    If StartDate.TimeOfDay >= New TimeSpan(0, 0, 0) Then
                        ' The shift start is rebuilt on the day before StartDate, and the shift
                        ' end is that start plus ShiftHours. Example: a 22:00 to 06:00 shift of 8
                        ' hours and a record at 02:00 on the 10th give 22:00 on the 9th to 06:00
                        ' on the 10th. 02:00 falls inside, so TKDate becomes the 9th. A record at
                        ' 23:00 on the 10th falls outside and keeps the 10th.
                        Dim ExpectedTKDate = StartDate.Date.AddDays(-1).AddHours(CurrentShiftStartTime.Hours).AddMinutes(CurrentShiftStartTime.Minutes).AddSeconds(CurrentShiftStartTime.Seconds)
                        Dim ExpectedShiftDateEndTime = ExpectedTKDate.AddHours(CurrentShift.ShiftHours)
                        If StartDate >= ExpectedTKDate AndAlso StartDate < ExpectedShiftDateEndTime Then
                            TKDate = ExpectedTKDate.Date
                        End If
                    End If
                End If


                ' All daily sheets of this employee for the chosen TK date. The query is deferred
                ' and runs only when the next line filters it.
                Dim TKDailySheets = From r In TKDailySheetMngr.GetAll Where r.ClusterCode = TKRecord.ClusterCode AndAlso r.PropertyCode = TKRecord.PropertyCode AndAlso r.EmployeeNumber = TKRecord.EmployeeNumber AndAlso r.TKDate = TKDate
                ' Only an approved or posted sheet blocks the deletion; a sheet that is neither
                ' lets it go ahead. SingleOrDefault throws if more than one such sheet exists for
                ' the same date.
                TKDailySheet = (From i In TKDailySheets Where i.Approved = True Or i.Posted = True).SingleOrDefault
                If TKDailySheet IsNot Nothing Then
                    Dim DeleteException As DeletingTKRecordIsApprovedInTKDialySheetException
                    Dim ExceptionKeyWords As New List(Of ExceptionKeyWord)

                    ' The first keyword names the employee, the transaction type and the start,
                    ' joined by commas, so the exception message can say which record could not be
                    ' deleted.
                    ExceptionKeyWords.Add(New ExceptionKeyWord(TKRecord.Employee.EmployeeFullName & "," & TKRecord.TKTransType.TransTypeName & "," & TKRecord.StartDate))
                    ' Exactly one second keyword is chosen, in this order: posted and approved
                    ' with the approver's name, posted only, or approved only with the approver's
                    ' name.
                    If TKDailySheet.Approved And TKDailySheet.Posted = True Then
                        ExceptionKeyWords.Add(New ExceptionKeyWord("Posted and approved by " & TKDailySheet.ApprovedBy, True))
                    Else
                        If TKDailySheet.Posted = True Then
                            ExceptionKeyWords.Add(New ExceptionKeyWord("Posted", True))
                        Else
                            If TKDailySheet.Approved Then
                                ExceptionKeyWords.Add(New ExceptionKeyWord("Approved by " & TKDailySheet.ApprovedBy, True))
                            End If
                        End If
                    End If


                    ' The first keyword was added above, so the count is at least one here. The
                    ' exception is therefore thrown whenever a blocking sheet was found, and the
                    ' record is left in place.
                    If Not (ExceptionKeyWords.Count = 0) Then
                        DeleteException = New DeletingTKRecordIsApprovedInTKDialySheetException
                        DeleteException.ExceptionKeyWords = ExceptionKeyWords
                        Throw DeleteException
                    End If

                Else
                    ' The record is deleted only when no approved or posted sheet exists for its
                    ' TK date. Commit is passed on to the persister's Delete.
                    TKRecordMngr.Delete(TKRecord, Commit)
                    ' The attendance sheet properties are then set again for this employee over
                    ' the single TK date, with the same date as both the start and the end of the
                    ' range.
                    SetAttendenceSheetProperities(TKRecord.ClusterCode, TKRecord.PropertyCode, "", TKDate, TKDate, TKRecord.EmployeeNumber, Nothing, True)

                End If
            End If


        End Sub


        ' EmployeeHasDefaultOffDay: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.vb).
        ''' <summary>
        ''' The employee's own off days are checked first. The default shift's off days are used
        ''' only when OffDay1 is empty and a default shift code is set. If that code is set but no
        ''' shift is passed, this throws.
        ''' </summary>
        Private Function EmployeeHasDefaultOffDay(Employee As Employee, EmployeeDefaultShift As TKShift, TargetDate As Date) As Boolean

            ' OffDay1 and OffDay2 are compared with TargetDate.DayOfWeek, where Sunday is 0.
            ' Example: a stored 5 matches a Friday. The employee's own days are tried first, in
            ' order.
            If Employee.OffDay1.HasValue AndAlso Employee.OffDay1.Value = TargetDate.DayOfWeek Then
                Return True
            ElseIf Employee.OffDay2.HasValue AndAlso Employee.OffDay2.Value = TargetDate.DayOfWeek Then
                Return True
            ElseIf Employee.OffDay1 Is Nothing AndAlso Not String.IsNullOrEmpty(Employee.DefaultShiftCode) Then

                ' Reached only when the employee has no OffDay1. An employee with only OffDay2
                ' set, when that day does not match, still falls through to the default shift's
                ' days. The shift argument must then be supplied by the caller.
                If EmployeeDefaultShift Is Nothing Then
                    Throw New Exception("Invalid default shift code.")
                End If

                ' The default shift's two off days are tested the same way as the employee's,
                ' against DayOfWeek numbers.
                If EmployeeDefaultShift.Offday1.HasValue AndAlso EmployeeDefaultShift.Offday1.Value = TargetDate.DayOfWeek Then
                    Return True
                ElseIf EmployeeDefaultShift.Offday2.HasValue AndAlso EmployeeDefaultShift.Offday2.Value = TargetDate.DayOfWeek Then
                    Return True
                End If

                Return False
            End If

            ' Also reached when the employee has OffDay1 set but neither of the own days matches.
            ' The default shift is then never consulted, even if one is set.
            Return False

        End Function


        ' GetAdjustedEndDate: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.EmployeeTKRecordHelpers.vb).
    ''' <summary>
    ''' End = earliest record start in the day + shift working hours + GetTotalGaps minutes. For
    ''' example, a 07:00 start with hours shown as "8:30" and 15 gap minutes gives 15:45. With no
    ''' record, the default DateTime is returned.
    ''' </summary>
    Public Function GetAdjustedEndDate(Shift As TKShift, EmployeeNumber As String, TheDate As DateTime) As DateTime

        Dim Hour As Integer
        Dim Minute As Integer
        Dim EndDate As DateTime
        Dim Second As Decimal
        Dim Date1 As DateTime
        Dim StartDate As Nullable(Of DateTime)
        Dim WorkingHours As String
        ' With an employee, the start is the earliest TK record starting between TheDate and one
        ' day later. Without an employee number, TheDate itself is taken as the start of the
        ' working hours.
        If Not String.IsNullOrEmpty(EmployeeNumber) Then
            StartDate = GetEmployeeStartDateFromTKRecord(Shift.ClusterCode, Shift.PropertyCode, EmployeeNumber, TheDate, DateAdd(DateInterval.Day, 1, TheDate))
        Else
            StartDate = TheDate
        End If
        ' Return Nothing from a DateTime function gives the default DateTime. Callers test for it
        ' with "= Nothing", as the leave update below does before it uses the result.
        If StartDate Is Nothing Then
            Return Nothing
        Else
            ' ConvertDecimalToTime in HHmm form gives the decimal working hours as "H:mm" text.
            ' The text is split at the colon, and the parts become the whole hours and the
            ' minutes.
            WorkingHours = ConvertDecimalToTime(Shift.WorkingHours, MainHelper.TimeConversionFormat.HHmm)
            Hour = WorkingHours.ToString().Split(":")(0)
            Minute = WorkingHours.ToString().Split(":")(1)

            ' The hours and minutes are added to the start one after the other. Example: a start
            ' at 07:00 and "8:30" give 15:30 before the gaps are added.
            EndDate = DateAdd(DateInterval.Hour, Hour, StartDate.Value)
            EndDate = DateAdd(DateInterval.Minute, Minute, EndDate)

            Date1 = CDate(ConvertDecimalToTime(Shift.WorkingHours, MainHelper.TimeConversionFormat.HHmm))
            Second = Date1.Hour * 3600 + Date1.Minute * 60 + Date1.Second
            ' The gaps are counted for the shift's cluster and property on TheDate. An empty
            ' EmployeeNumber gives 0 gap minutes, so the end is then just the start plus the
            ' working hours.
            Dim Work As Decimal = GetTotalGaps(Shift.ClusterCode, Shift.PropertyCode, EmployeeNumber, TheDate, Shift.ShiftCode)

            EndDate = DateAdd(DateInterval.Minute, Work, EndDate)
            Return EndDate
        End If

    End Function


        ' GetDegreesArray: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.AllowanceDeductionAndDegreeArrays.vb).
    Public Function GetDegreesArray(ClusterCode As String, SessionID As String) As System.Linq.IQueryable(Of DegreesArray)
        Dim pst As New DegreesArrayPrst(DataContext)
        ' The query is returned without being enumerated. It runs against this object's
        ' DataContext only when the caller enumerates it, filtered by session and cluster alone.
        Dim nQuery = From i In pst.GetAll
                     Where i.SessionID = SessionID AndAlso
                           i.ClusterCode = ClusterCode
                     Select i
        Return nQuery
    End Function


        ' GetEmployee: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.vb).
        Public Function GetEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Employee

            Dim EmployeeDal As New EmployeePrst(MyBase.DataContext)
            Dim EmployeeList = EmployeeDal.GetAll

            ' Cluster, property and employee number select one employee. SingleOrDefault gives
            ' Nothing when none matches and throws when more than one does. Callers that read a
            ' member of the result need the employee to exist.
            Dim FilteredEmployee = (From i In EmployeeList Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.EmployeeNumber = EmployeeNumber).SingleOrDefault
            Return FilteredEmployee

        End Function


        ' GetEmployeeOpenedAttendanceTKRecord: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.EmployeeTKRecordHelpers.vb).
    Private Function GetEmployeeOpenedAttendanceTKRecord(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As TKRecord
        ' Open records are those with Closed = False of type "A" or "L". The query is deferred and
        ' runs twice: once for Count and once for SingleOrDefault.
        Dim Result As IQueryable(Of TKRecord) = (From Record As TKRecord In New TKRecordPrst(DataContext).GetAll() Where Record.ClusterCode = ClusterCode AndAlso Record.PropertyCode = PropertyCode AndAlso Record.EmployeeNumber = EmployeeNumber AndAlso Record.Closed = False AndAlso (Record.TransTypeCode = "A" Or Record.TransTypeCode = "L"))

        ' More than one open record for the employee raises MultipeOpenedTKRecordsException with
        ' the employee number. No open record gives Nothing from the next line.
        If Result.Count > 1 Then
            Throw New MultipeOpenedTKRecordsException("Employee=" & EmployeeNumber)
        End If
        Return Result.SingleOrDefault()

    End Function


        ' GetEmployeeTKRecord: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.EmployeeTKRecordHelpers.vb).
    Private Function GetEmployeeTKRecord(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TransTypeCode As String, StartDate As DateTime) As TKRecord
        ' The record is matched on an exact start time, as in the deletion lookup. SingleOrDefault
        ' gives Nothing when no record matches and throws on duplicates of the key.
        Dim Result As TKRecord = (From record As TKRecord In New TKRecordPrst(DataContext).GetAll() Where record.ClusterCode = ClusterCode AndAlso record.PropertyCode = PropertyCode AndAlso record.EmployeeNumber = EmployeeNumber AndAlso record.TransTypeCode = TransTypeCode AndAlso record.StartDate = StartDate).SingleOrDefault()
        Return Result
    End Function


        ' GetEndDateOfLastRecord: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.OpenedAndNewRecords.vb).
        ''' <summary>
        ''' Returns the end date of the first stored record for this employee and transaction type
        ''' that starts on or after StartDate and ends after it. Open records are excluded.
        ''' </summary>
        Private Function GetEndDateOfLastRecord(ClusterCode As String, PropertyCode As String, EmployeeNumber As String,
                                                  TransTypeCode As String, StartDate As Date) As Date
            Dim EndDate As Date
            Dim TKRs As New TKRecordPrst(DataContext)

            ' FirstOrDefault is used without an Order By. When several records qualify, the one
            ' returned follows the database's row order, not the dates. Records whose end is
            ' MinValue are left out.
            Dim TKRecord = TKRs.GetAll.FirstOrDefault(Function(i) i.ClusterCode = ClusterCode AndAlso
                                                      i.PropertyCode = PropertyCode AndAlso
                                                      i.TransTypeCode = TransTypeCode AndAlso
                                                      i.EmployeeNumber = EmployeeNumber AndAlso
                                                      i.StartDate >= StartDate AndAlso
                                                      i.EndDate > StartDate And
                                                      i.EndDate <> Date.MinValue)

            If TKRecord IsNot Nothing Then
                EndDate = CDate(TKRecord.EndDate)
            Else
                ' Assigning Nothing to a Date yields Date.MinValue: no such record.
                EndDate = Nothing
            End If

            Return EndDate
        End Function


        ' HandleActatekInterfaceRecords: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.BuiltInInterfaceReaders.vb).
    Private Function HandleActatekInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As Entities.TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
        ' Reads every in or out punch from the ActatekLogs_Kw table of the interface's SQL Server
        ' database. Each punch goes to ProcessBuildInRecord, which appends to the shared
        ' TKRecordsList and TKSummaryList.
        Log.WriteEntry("Start")
        Dim TheIn As String = TheInterface.InRecordCode
        Dim TheOut As String = TheInterface.OutRecordCode

        Dim sqlServerConnection As New SqlClient.SqlConnection
        ' False is returned only when the connection cannot be opened. Nothing is added to either
        ' list in that case.
        Dim result As Boolean = ConnectToSQLDatabase(sqlServerConnection, TheInterface.SQLServerName, TheInterface.SQLDatabaseName, TheInterface.SQLServerLoginName, TheInterface.SQLServerLoginPassword)

        If result = False Then
            Log.WriteEntry("Failed To connect to : " & TheInterface.SQLServerName)
            Return False
        End If

        Log.WriteEntry("Connect to Sql Server : " & TheInterface.SQLServerName & " Successfully")

        Try
        Dim sql_Command As New SqlCommand
        ' The in and out codes are passed as parameters, and eventID is trimmed on the server so
        ' padded codes still match. A Nothing code becomes "" and then matches only a blank
        ' eventID.
        sql_Command.CommandText = "SELECT userID, timeentry, eventID, terminalSN FROM ActatekLogs_Kw WHERE RTRIM(LTRIM(eventID)) IN (@InCode, @OutCode) "
        sql_Command.Parameters.AddWithValue("@InCode", If(TheIn, ""))
        sql_Command.Parameters.AddWithValue("@OutCode", If(TheOut, ""))
        sql_Command.Connection = sqlServerConnection
        ' The reader stays open while the rows are processed one by one. Closing the connection in
        ' Finally also ends the reader.
        Dim reader As SqlDataReader = sql_Command.ExecuteReader
        Log.WriteEntry("Read From ActatekLogs_Kw Table")

        While reader.Read

            Try

                ' No device is passed for these punches. The user ID is padded with zeros and cut
                ' to its last six characters. Example: 42 becomes "000042", and 1234567 becomes
                ' "234567". The empty format sends timeentry through CDate.
                If ProcessBuildInRecord(ClusterCode, PropertyCode, reader("timeentry"), "", Right(reader("userID").ToString.PadLeft(6, "0"), 6), Nothing, reader("eventID").ToString.Trim, TheIn, TheOut, TKRecordsList, TKSummaryList) = False Then

                End If
            Catch ex As Exception
                ' An exception from one row is logged and the loop goes on, so one bad row does
                ' not stop the import. A False from ProcessBuildInRecord leads to no action here
                ' either.
                Log.WriteEntry("Error: " & ex.Message)

            End Try


        End While
        Log.WriteEntry("End")
        Finally
        ' Runs even when the query or the reader throws. Such an exception then leaves the method
        ' instead of a result being returned.
        sqlServerConnection.Close()
        End Try

        ' True means the table was read, not that any punch was accepted. Per-punch outcomes are
        ' found only in TKSummaryList.
        Return True

    End Function


        ' HandleFRGInterfaceRecords: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.BuiltInInterfaceReaders.vb).
    Private Function HandleFRGInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As Entities.TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
        ' Same flow as the Actatek reader, over the CHECKINOUT table joined to USERINFO. The badge
        ' number, not the internal USERID, becomes the TK number.
        Log.WriteEntry("Start")
        Dim TheIn As String = TheInterface.InRecordCode
        Dim TheOut As String = TheInterface.OutRecordCode

        Dim sqlServerConnection As New SqlClient.SqlConnection
        Dim result As Boolean = ConnectToSQLDatabase(sqlServerConnection, TheInterface.SQLServerName, TheInterface.SQLDatabaseName, TheInterface.SQLServerLoginName, TheInterface.SQLServerLoginPassword)

        If result = False Then
            Log.WriteEntry("Failed To connect to : " & TheInterface.SQLServerName)
            Return False
        End If

        Log.WriteEntry("Connect to Sql Server : " & TheInterface.SQLServerName & " Successfully")

        Try
        Dim sql_Command As New SqlCommand
        ' The LEFT OUTER JOIN keeps punches whose USERID has no USERINFO row. Their BADGENUMBER is
        ' DBNull, whose ToString is "", so they pad to "000000".
        sql_Command.CommandText = "SELECT u.BADGENUMBER, c.USERID, c.CHECKTIME, c.CHECKTYPE FROM CHECKINOUT AS c LEFT OUTER JOIN USERINFO AS u ON c.USERID = u.USERID WHERE c.CHECKTYPE IN (@InCode , @OutCode) "
        sql_Command.Parameters.AddWithValue("@InCode", If(TheIn, ""))
        sql_Command.Parameters.AddWithValue("@OutCode", If(TheOut, ""))
        sql_Command.Connection = sqlServerConnection
        Dim reader As SqlDataReader = sql_Command.ExecuteReader
        Log.WriteEntry("Read From CHECKINOUT Table")

        While reader.Read

            Try

                ' CHECKTIME is passed with no format, so ProcessBuildInRecord converts it with
                ' CDate. CHECKTYPE is trimmed before it is compared with the in and out codes.
                If ProcessBuildInRecord(ClusterCode, PropertyCode, reader("CHECKTIME"), "", Right(reader("BADGENUMBER").ToString.PadLeft(6, "0"), 6), Nothing, reader("CHECKTYPE").ToString.Trim, TheIn, TheOut, TKRecordsList, TKSummaryList) = False Then

                End If
            Catch ex As Exception
                Log.WriteEntry("Error: " & ex.Message)

            End Try


        End While
        Log.WriteEntry("End")
        Finally
        sqlServerConnection.Close()
        End Try

        Return True

    End Function


        ' HandleMFGInterfaceRecords: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.BuiltInInterfaceReaders.vb).
    ''' <summary>
    ''' Reads in/out punches from the tEnter table, from an Access file or from SQL Server depending
    ''' on SQLInterface. Returns False only when the connection fails; rows that fail are logged and
    ''' skipped.
    ''' </summary>
    Private Function HandleMFGInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As Entities.TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
        Log.WriteEntry("Start")
        Dim TheIn As String = TheInterface.InRecordCode
        Dim TheOut As String = TheInterface.OutRecordCode

        Dim accessConnection As New OleDbConnection
        Dim sqlServerConnection As New SqlClient.SqlConnection
        ' SQLInterface chooses the source. False selects the database file named by FilePath and
        ' FilePassword; True selects SQL Server. Both branches read the same tEnter columns and
        ' build each punch the same way.
        If Not TheInterface.SQLInterface Then


            Dim result As Boolean = AccessDBConnect(accessConnection, TheInterface.FilePath, TheInterface.FilePassword)

            If result = False Then
                Log.WriteEntry("Failed To connect to : " & TheInterface.FilePath)
                Return False
            End If

            Log.WriteEntry("Connect to : " & TheInterface.FilePath & " Successfully")

            Try
            Dim Access_Command As New OleDbCommand
            ' CInt turns each code into a number written into the query text. A Nothing code
            ' becomes 0. A non-numeric code throws InvalidCastException, which closes the
            ' connection in Finally and leaves the method.
            Access_Command.CommandText = "SELECT e_date, e_time , g_id , e_id, e_mode from tEnter WHERE e_mode = '" & CInt(TheIn) & "' or e_mode = '" & CInt(TheOut) & "'"
            Access_Command.Connection = accessConnection
            Dim reader As OleDbDataReader = Access_Command.ExecuteReader
            Log.WriteEntry("Read From tEnter Table")

            While reader.Read
                Try
                    ' e_date and e_time are joined with a space and parsed with "yyyyMMdd HHmmss",
                    ' so they must be eight and six digits. Example: a time of "073000" gives
                    ' 07:30:00. g_id is passed as the device, so the device check runs for these
                    ' punches.
                    If ProcessBuildInRecord(ClusterCode, PropertyCode, reader("e_date") & " " & reader("e_time"), "yyyyMMdd HHmmss", Right(reader("e_id").ToString.PadLeft(6, "0"), 6), reader("g_id"), reader("e_Mode"), TheIn, TheOut, TKRecordsList, TKSummaryList) = False Then

                    End If
                Catch ex As Exception
                    Log.WriteEntry("Error: " & ex.Message)

                End Try

            End While
            Finally
            accessConnection.Close()
            End Try
            ' The file branch returns here, after Finally has closed the file connection. The SQL
            ' Server branch below is not reached.
            Return True

        Else

            ' SQL Server branch: the same tEnter read over a SQL connection. A failed connection
            ' returns False just as in the file branch.
            Dim result As Boolean = ConnectToSQLDatabase(sqlServerConnection, TheInterface.SQLServerName, TheInterface.SQLDatabaseName, TheInterface.SQLServerLoginName, TheInterface.SQLServerLoginPassword)

            If result = False Then
                Log.WriteEntry("Failed To connect to : " & TheInterface.SQLDatabaseName)
                Return False
            End If

            Log.WriteEntry("Connect to Sql Server : " & TheInterface.SQLServerName & " Successfully")

            Try
            Dim sql_Command As New SqlCommand
            ' Here the numeric codes are written into the query without quotes. Each row is
            ' handled exactly as in the file branch.
            sql_Command.CommandText = "SELECT e_date, e_time , g_id , e_id, e_mode from tEnter WHERE e_mode = " & CInt(TheIn) & " or e_mode = " & CInt(TheOut)
            sql_Command.Connection = sqlServerConnection
            Dim reader As SqlDataReader = sql_Command.ExecuteReader
            Log.WriteEntry("Read From tEnter Table")

            While reader.Read

                Try

                    If ProcessBuildInRecord(ClusterCode, PropertyCode, reader("e_date") & " " & reader("e_time"), "yyyyMMdd HHmmss", Right(reader("e_id").ToString.PadLeft(6, "0"), 6), reader("g_id"), reader("e_Mode"), TheIn, TheOut, TKRecordsList, TKSummaryList) = False Then

                    End If
                Catch ex As Exception
                    Log.WriteEntry("Error: " & ex.Message)

                End Try


            End While
            Log.WriteEntry("End")
            Finally
            sqlServerConnection.Close()
            End Try
        End If

        Return True
    End Function


        ' HandleNGAInterfaceRecords: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.NGAAndUserDefinedInterfaces.vb).
        ''' <summary>
        ''' Picks punches by their function key matching the interface's in or out code, whatever
        ''' the terminal. No device is passed on.
        ''' </summary>
        Private Function HandleNGAInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
            ' Punches are matched by their function key only, at Critical log level. A connection
            ' failure returns False before anything is read.
            Log.WriteEntry("Start", System.Diagnostics.SourceLevels.Critical)
            Dim InRecordCode As String = TheInterface.InRecordCode
            Dim OutRecordCode As String = TheInterface.OutRecordCode
            Dim TheConnection As New SqlConnection
            If Not ConnectToSQLDatabase(TheConnection, TheInterface.SQLServerName, TheInterface.SQLDatabaseName, TheInterface.SQLServerLoginName, TheInterface.SQLServerLoginPassword) Then
                Log.WriteEntry("Failed To connect to : " & TheInterface.SQLServerName, System.Diagnostics.SourceLevels.Critical)
                Return False
            End If
            Log.WriteEntry("Connect to Sql Server : " & TheInterface.SQLServerName & " Successfully", System.Diagnostics.SourceLevels.Critical)

            ' Declared outside the Try so that Finally can close it. It stays Nothing if the code
            ' fails before ExecuteReader returns.
            Dim AuthlogReader As SqlDataReader = Nothing
            Try
            Dim Command As New SqlCommand
            Command.CommandText = "SELECT TransactionTime, UserID, TerminalID, AuthType, AuthResult, FunctionKey  " & _
                                  " FROM NGAC_AUTHLOG WHERE RTRIM(LTRIM(FunctionKey)) IN (@InRecordCode , @OutRecordCode) "
            Command.Parameters.AddWithValue("@InRecordCode", If(InRecordCode, ""))
            Command.Parameters.AddWithValue("@OutRecordCode", If(OutRecordCode, ""))
            Command.Connection = TheConnection
            AuthlogReader = Command.ExecuteReader
            Log.WriteEntry("Read From NGAC_AUTHLOG Table", System.Diagnostics.SourceLevels.Critical)
            While AuthlogReader.Read
                Try
                    ' The user ID is padded and cut to six characters as in the other readers.
                    ' Continue While on False has the same effect as falling through, since it is
                    ' the last statement of the loop.
                    If ProcessBuildInRecord(ClusterCode, PropertyCode, AuthlogReader("TransactionTime"), "", Right(AuthlogReader("userID").ToString.PadLeft(6, "0"c), 6), Nothing, AuthlogReader("FunctionKey").ToString.Trim, InRecordCode, OutRecordCode, TKRecordsList, TKSummaryList) = False Then
                        Continue While
                    End If
                Catch ex As Exception
                    Log.WriteEntry("Error: " & ex.Message, System.Diagnostics.SourceLevels.Critical)
                End Try
            End While
            Log.WriteEntry("End", System.Diagnostics.SourceLevels.Critical)

            Finally
                ' The reader is closed before its connection. Both are closed whether the loop
                ' ended normally or by an exception.
                If AuthlogReader IsNot Nothing Then AuthlogReader.Close()
                TheConnection.Close()
            End Try
            Return True
        End Function


        ' HandleNGAInterfaceRecordsUsingDeviceDirection: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.NGAAndUserDefinedInterfaces.vb).
        ''' <summary>
        ''' Reads access-control punches for the cluster's in/out terminals and takes each punch's
        ''' direction from its terminal, not from its function key. Returns False only when the
        ''' connection fails or there is no device list; rows that fail do not change the result.
        ''' </summary>
        Private Function HandleNGAInterfaceRecordsUsingDeviceDirection(ClusterCode As String, PropertyCode As String, TheInterface As TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean

            ' Rows are chosen by terminal and not by function key. The in or out direction is
            ' decided from the terminal lists built from the cluster's devices.
            Log.WriteEntry("Start", System.Diagnostics.SourceLevels.Critical)

            Dim TheConnection As New SqlConnection
            If Not ConnectToSQLDatabase(TheConnection, TheInterface.SQLServerName, TheInterface.SQLDatabaseName, TheInterface.SQLServerLoginName, TheInterface.SQLServerLoginPassword) Then
                Log.WriteEntry("Failed To connect to : " & TheInterface.SQLServerName, System.Diagnostics.SourceLevels.Critical)
                Return False
            End If
            Log.WriteEntry("Connect to Sql Server : " & TheInterface.SQLServerName & " Successfully", System.Diagnostics.SourceLevels.Critical)

            Dim AuthlogReader As SqlDataReader = Nothing
            Try
            ' GetInOutDevices, GetInDevices and GetOutDevices each read the cluster's devices
            ' through GetTKDevices. Direction "E" marks an in terminal and "X" an out terminal.
            Dim InOutDevices As List(Of TKDevice) = GetInOutDevices(ClusterCode)

            ' Device numbers are kept as text here. They are compared below with the trimmed
            ' TerminalID text of each row.
            Dim DevicesIn As List(Of String) = GetInDevices(ClusterCode).Select(Function(x) CStr(x.DeviceNumber)).ToList
            Dim DevicesOut As List(Of String) = GetOutDevices(ClusterCode).Select(Function(x) CStr(x.DeviceNumber)).ToList

            ' Without an in/out device list, or with an empty one, there are no terminals to
            ' filter on, so nothing is read.
            If InOutDevices Is Nothing OrElse InOutDevices.Count = 0 Then
                ' This return happens inside the Try, so Finally still closes the connection. The
                ' reader is still Nothing at this point and is not closed.
                Return False
            End If
            ' The terminal numbers go through CInt and are joined with commas into the IN list.
            ' Example: devices 3, 7 and 12 give "IN( 3,7,12)".
            Dim DevicesList As String = String.Join(",", InOutDevices.Select(Function(x) CInt(x.DeviceNumber)).ToArray())
            Dim Command As New SqlCommand
            Command.CommandText = "SELECT TransactionTime, UserID, TerminalID, AuthType, AuthResult, FunctionKey FROM NGAC_AUTHLOG WHERE TerminalID IN( " & DevicesList & ")"
            Command.Connection = TheConnection
            AuthlogReader = Command.ExecuteReader
            Log.WriteEntry("Read From NGAC_AUTHLOG Table", System.Diagnostics.SourceLevels.Critical)
            While AuthlogReader.Read
                Try
                    ' Any TerminalID in the "E" list is an in punch "I". Every other one,
                    ' including an "X" terminal, is "O". "I" and "O" are then passed as the in and
                    ' out codes, so the interface's own codes play no part. The trimmed TerminalID
                    ' is passed as the device, so the device check runs.
                    If ProcessBuildInRecord(ClusterCode, PropertyCode, AuthlogReader("TransactionTime"), "", Right(AuthlogReader("userID").ToString.PadLeft(6, "0"c), 6), AuthlogReader("TerminalID").ToString.Trim, If(DevicesIn.Contains(AuthlogReader("TerminalID").ToString.Trim), "I", "O"), "I", "O", TKRecordsList, TKSummaryList) = False Then
                        Continue While
                    End If
                Catch ex As Exception
                    Log.WriteEntry("Error: " & ex.Message, System.Diagnostics.SourceLevels.Critical)
                End Try
            End While
            Log.WriteEntry("End", System.Diagnostics.SourceLevels.Critical)

            Finally
                ' Closes the reader, if one was opened, and then the connection. This also runs on
                ' the early return when no devices are found.
                If AuthlogReader IsNot Nothing Then AuthlogReader.Close()
                TheConnection.Close()
            End Try
            Return True
        End Function


        ' HandleTRDInterfaceRecords: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.BuiltInInterfaceReaders.vb).
    Private Function HandleTRDInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As Entities.TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
        ' Reads punches from Time_Logs. EmpCode becomes the TK number after padding, and
        ' trxdatetime becomes the punch time.
        Log.WriteEntry("Start")
        Dim TheIn As String = TheInterface.InRecordCode
        Dim TheOut As String = TheInterface.OutRecordCode

        Dim sqlServerConnection As New SqlClient.SqlConnection
        Dim result As Boolean = ConnectToSQLDatabase(sqlServerConnection, TheInterface.SQLServerName, TheInterface.SQLDatabaseName, TheInterface.SQLServerLoginName, TheInterface.SQLServerLoginPassword)

        If result = False Then
            Log.WriteEntry("Failed To connect to : " & TheInterface.SQLServerName)
            Return False
        End If

        Log.WriteEntry("Connect to Sql Server : " & TheInterface.SQLServerName & " Successfully")

        Try
        Dim sql_Command As New SqlCommand
        sql_Command.CommandText = "SELECT EmpCode, trxdatetime, trxtype, machineid FROM Time_Logs WHERE RTRIM(LTRIM(trxtype)) IN (@InCode , @OutCode) "
        sql_Command.Parameters.AddWithValue("@InCode", If(TheIn, ""))
        sql_Command.Parameters.AddWithValue("@OutCode", If(TheOut, ""))
        sql_Command.Connection = sqlServerConnection
        Dim reader As SqlDataReader = sql_Command.ExecuteReader
        Log.WriteEntry("Read From Time_Logs Table")

        While reader.Read

            Try

                ' trxtype is trimmed in the query filter and again here, before it is compared
                ' with the in and out codes in ProcessBuildInRecord.
                If ProcessBuildInRecord(ClusterCode, PropertyCode, reader("trxdatetime"), "", Right(reader("EmpCode").ToString.PadLeft(6, "0"), 6), Nothing, reader("trxtype").ToString.Trim, TheIn, TheOut, TKRecordsList, TKSummaryList) = False Then

                End If
            Catch ex As Exception
                Log.WriteEntry("Error: " & ex.Message)

            End Try


        End While
        Log.WriteEntry("End")
        Finally
        sqlServerConnection.Close()
        End Try

        Return True

    End Function


        ' HandleTapsCommInterfaceRecords: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.BuiltInInterfaceReaders.vb).
    Private Function HandleTapsCommInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As Entities.TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
        ' Same flow over the tbl_RACData table. There the date and the time of a punch are kept as
        ' separate text columns.
        Log.WriteEntry("Start")
        Dim TheIn As String = TheInterface.InRecordCode
        Dim TheOut As String = TheInterface.OutRecordCode

        Dim sqlServerConnection As New SqlClient.SqlConnection
        Dim result As Boolean = ConnectToSQLDatabase(sqlServerConnection, TheInterface.SQLServerName, TheInterface.SQLDatabaseName, TheInterface.SQLServerLoginName, TheInterface.SQLServerLoginPassword)

        If result = False Then
            Log.WriteEntry("Failed To connect to : " & TheInterface.SQLServerName)
            Return False
        End If

        Log.WriteEntry("Connect to Sql Server : " & TheInterface.SQLServerName & " Successfully")

        Try
        Dim sql_Command As New SqlCommand
        ' Id_InOut is matched against the two codes without trimming in the filter. The value is
        ' trimmed only when it is passed on.
        sql_Command.CommandText = "SELECT Id_Card, Id_date, Id_Time, Id_InOut FROM tbl_RACData WHERE Id_InOut IN (@InCode , @OutCode)"
        sql_Command.Parameters.AddWithValue("@InCode", If(TheIn, ""))
        sql_Command.Parameters.AddWithValue("@OutCode", If(TheOut, ""))
        sql_Command.Connection = sqlServerConnection
        Dim reader As SqlDataReader = sql_Command.ExecuteReader
        Log.WriteEntry("Read From tbl_RACData Table")

        While reader.Read
            Try

                ' Only the first six characters of Id_date and Id_Time are used, parsed as "yyMMdd
                ' HHmmss". Example: a time of "07300012" keeps "073000", which is 07:30:00. A
                ' shorter value makes Substring throw, and the row is then logged and skipped.
                If ProcessBuildInRecord(ClusterCode, PropertyCode, reader("Id_date").ToString.Substring(0, 6) & " " & reader("Id_Time").ToString.Substring(0, 6), "yyMMdd HHmmss", Right(reader("Id_Card").ToString.PadLeft(6, "0"), 6), Nothing, reader("Id_InOut").ToString.Trim, TheIn, TheOut, TKRecordsList, TKSummaryList) = False Then

                End If
            Catch ex As Exception
                Log.WriteEntry("Error: " & ex.Message)

            End Try


        End While
        Log.WriteEntry("End")
        Finally
        sqlServerConnection.Close()
        End Try

        Return True

    End Function


        ' ISEmployeeAllowToSwipeIn: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.EmployeeTKRecordHelpers.vb).
    Private Function ISEmployeeAllowToSwipeIn(Employee As Employee, TKDate As DateTime, Device As TKDevice) As Boolean

        ' The device's location must list the employee's own cluster and property. A device at a
        ' location outside the employee's property is refused before any date is checked.
        If Not Device.TKLocation.TKLocationProperties.Any(Function(LocationProperty) LocationProperty.ClusterCode = Employee.ClusterCode And LocationProperty.PropertyCode = Employee.PropertyCode) Then
            Return False
        End If
        ' Only state "T" also checks the termination date; any other state checks only the start
        ' date. Dates are compared without their time, so a punch on the start day or on the
        ' termination day itself is allowed.
        If Employee.EmployeeStateCode <> "T" Then
            If Employee.StartDate.Date > TKDate.Date Then
                Return False
            End If
        Else
            If Employee.StartDate.Date > TKDate.Date Or (Employee.TerminationDate IsNot Nothing AndAlso Employee.TerminationDate.Value.Date < TKDate.Date) Then
                Return False
            End If
        End If
        Return True
    End Function


        ' ProcessBuildInRecord: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.DevicesAndRecordProcessing.vb).
        ''' <summary>
        ''' Returns False when the date, employee or device check fails. The failure is then only
        ''' recorded in TKSummaryList under TKRecordString. Returns True once the punch has been
        ''' processed.
        ''' </summary>
        Private Function ProcessBuildInRecord(ClusterCode As String, PropertyCode As String, DateStr As String, DateFormat As String, TKNumber As String, DeviceNumber As String, RecordType As String, InRecordCode As String, OutRecordCode As String, TKRecordsList As List(Of TKRecords), TKSummaryList As List(Of TKSummary))
            ' Turns one punch from a database reader into a call to ProcessTKRecord. A failed
            ' date, employee or device check stops it early.
            Log.WriteEntry("Start with ClusterCode: " & ClusterCode & ", DateStr: " & DateStr & ", DateFormat: " & DateFormat & ", TKNumber: " & TKNumber & ", DeviceNumber: " & DeviceNumber & ", RecordType: " & RecordType & ", InRecordCode: " & InRecordCode & ", OutRecordCode: " & OutRecordCode)
            Dim RecordDate As Date
            Dim emp As Employee
            Dim TKEmpNumber As String
            ' TKRecordString is the key that summary entries are filed under: the date text, the
            ' TK number and the device, joined by commas. With no device the string ends in a
            ' comma.
            Dim TKRecordString As String = DateStr & "," & TKNumber & "," & DeviceNumber
            TKEmpNumber = ""
            ' An empty format means the reader passed a value CDate can convert. With a format,
            ' the text is first checked and then parsed exactly in the current culture.
            If DateFormat <> "" Then
                'validate Date with DateFormat
                If Not ValidateDate(ClusterCode, PropertyCode, DateStr, DateFormat, TKSummaryList, TKRecordString) Then
                    Return False
                End If
                RecordDate = Date.ParseExact(DateStr, DateFormat, Nothing)
            Else
                ' CDate throws for a value it cannot read. The exception is not caught here, so
                ' the calling reader's per-row Catch logs it and the loop moves on.
                RecordDate = CDate(DateStr)
                'remove ms
                RecordDate = New DateTime(RecordDate.Year, RecordDate.Month, RecordDate.Day, RecordDate.Hour, RecordDate.Minute, RecordDate.Second)
            End If
            If Not ValidateEmployeeByTKNumber(ClusterCode, PropertyCode, TKNumber, TKSummaryList, TKRecordString) Then
                Return False
            End If
            ' The TK number was just validated, so the employee exists in the cluster. The
            ' property is not part of this lookup.
            emp = GetEmployeeByTKNumber(ClusterCode, TKNumber)
            TKEmpNumber = emp.EmployeeNumber
            ' The device is checked only when one is given. Readers without a device column pass
            ' Nothing, which VB treats as equal to "".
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
            ' True even when ProcessTKRecord rejected the punch. That outcome appears only in the
            ' summary list.
            Return True
        End Function


        ' SetRulesUnitIDsList: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.AdminUnitsAndLookups.vb).
        Private Function SetRulesUnitIDsList(ByVal UnitIDPrm As Integer, ByVal ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Int32)
            ' Adds the leaf units under UnitIDPrm to the UnitIDsList field, which this method does
            ' not clear. Leaves added by earlier calls on the same object stay in the list and
            ' also take part in the intersection.
            SetUnitIDsList(UnitIDPrm)
            Dim tmp = New Business.ST.ST(DataContext).GetAdminUnitsByUserID(ClusterCode, PropertyCode, UserID).Select(Function(i) i.UnitID).ToList
            ' Keeps only the leaf units the user administers on the property. Intersect also drops
            ' duplicates. Example: leaves 2 and 4 with admin units 4 and 9 give 4.
            tmp = UnitIDsList.Intersect(tmp).ToList
            Return tmp
        End Function


        ' SetUnitIDsList: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.AdminUnitsAndLookups.vb).
        ''' <summary>
        ''' Recursively adds only leaf units under UnitIDPrm; a unit with children is never added
        ''' itself. Example: 1 has children 2 (leaf) and 3, and 3 has child 4, so 2 and 4 are added.
        ''' </summary>
        Private Sub SetUnitIDsList(ByVal UnitIDPrm As Integer)
            ' The children of UnitIDPrm are the units whose ParentUnitID is UnitIDPrm. The query
            ' is deferred and runs once for Count and again for the loop.
            Dim childUnits = From i In New AdminUnitPrst(DataContext).GetAll Where i.ParentUnitID = UnitIDPrm Select i
            ' A unit with no children is itself a leaf and is added. This also covers a UnitIDPrm
            ' that has no children at all.
            If (childUnits.Count = 0) Then UnitIDsList.Add(UnitIDPrm)
            For Each item In childUnits
                ' A child that has children of its own is descended into, so only the units at the
                ' bottom of each branch are added. A childless child is added directly.
                If item.AdminUnits_ParentUnitID.Count > 0 Then
                    SetUnitIDsList(item.UnitID)
                Else
                    UnitIDsList.Add(item.UnitID)
                End If
            Next
        End Sub


        ' UpdateTKRecord: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.EmployeeTKRecordHelpers.vb).
    Private Sub UpdateTKRecord(TkRecord As TKRecord, TransTypeCode As String, StartTime As DateTime, EndTime As Nullable(Of DateTime), StartDeviceNumber As Nullable(Of Integer), EndDeviceNumber As Nullable(Of Integer), VacationTypeCode As String, MaximumHoursAutoClosed As Boolean, AutoClosed As Boolean, Commit As Boolean)

        ' Routes the update by transaction type. Leave ("L") records get their end capped at the
        ' shift's end; every other type is closed with the given times. All paths end in the
        ' overload below with Closed set to True.
        Select Case TransTypeCode
            Case "L"
                Dim ExpectedEndDate As DateTime
                Dim MisPunchdate As DateTime
                Dim ShiftCode As String
                Dim Shift As TKShift
                Dim TKDailySheet As TKDailySheet
                MisPunchdate = StartTime.Date
                ' The shift used is the employee's default, unless a daily sheet for the start
                ' date names another shift code.
                ShiftCode = TkRecord.Employee.DefaultShiftCode
                TKDailySheet = GetTKDailySheet(TkRecord.ClusterCode, TkRecord.PropertyCode, TkRecord.EmployeeNumber, MisPunchdate.Date)
                If TKDailySheet IsNot Nothing Then
                    If Not String.IsNullOrWhiteSpace(TKDailySheet.ShiftCode) Then
                        ShiftCode = TKDailySheet.ShiftCode
                    End If
                End If
                Shift = GetST().GetShift(TkRecord.ClusterCode, TkRecord.PropertyCode, ShiftCode)
                ' The expected end is the shift's end clock time on the start's own date, with
                ' seconds dropped. Example: a 14:00 start and a shift ending 22:00 give 22:00 the
                ' same day. A shift ending 06:00 gives 06:00 of the start date, which lies before
                ' the start.
                ExpectedEndDate = New DateTime(StartTime.Year, StartTime.Month, StartTime.Day, Shift.EndTime.Hour, Shift.EndTime.Minute, 0)
                ' A record closed for reaching the maximum hours is ended at the expected end. Its
                ' end device is dropped, and AutoClosed is set to True.
                If MaximumHoursAutoClosed Then
                    Dim AttendanceSetup As AttendanceSetup
                    Dim Result As DateTime
                    AttendanceSetup = GetST().GetAttendanceSetup(TkRecord.ClusterCode, TkRecord.PropertyCode)
                    ' Shift mode 2 may pull the end earlier. The adjusted end from
                    ' GetAdjustedEndDate replaces the shift end only if it is set, lies before the
                    ' shift end and lies after the start.
                    If AttendanceSetup.ShiftModeCode = 2 Then

                        Result = GetAdjustedEndDate(Shift, TkRecord.EmployeeNumber, MisPunchdate)
                        If Not Result = Nothing AndAlso Result < ExpectedEndDate AndAlso Result > StartTime Then
                            ExpectedEndDate = Result
                        End If
                    End If
                    UpdateTKRecord(TkRecord, StartTime, ExpectedEndDate, VacationTypeCode, StartDeviceNumber, Nothing, True, True, Nothing, Commit)
                Else

                    ' Otherwise the given end is capped at the shift end. A Nothing EndTime makes
                    ' the comparison Nothing, which the If treats as False, so the end stays
                    ' Nothing.
                    If EndTime > ExpectedEndDate Then
                        EndTime = ExpectedEndDate
                    End If
                    UpdateTKRecord(TkRecord, StartTime, EndTime, VacationTypeCode, StartDeviceNumber, EndDeviceNumber, True, False, Nothing, Commit)
                End If

            Case Else

                ' Other types closed for reaching the maximum hours get no end time but keep their
                ' end device. Otherwise the caller's AutoClosed value is passed through unchanged.
                If MaximumHoursAutoClosed Then
                    UpdateTKRecord(TkRecord, StartTime, Nothing, VacationTypeCode, StartDeviceNumber, EndDeviceNumber, True, True, Nothing, Commit)
                Else
                    UpdateTKRecord(TkRecord, StartTime, EndTime, VacationTypeCode, StartDeviceNumber, EndDeviceNumber, True, AutoClosed, Nothing, Commit)
                End If
        End Select

    End Sub

    Private Sub UpdateTKRecord(TKRecord As TKRecord, StartTime As DateTime, EndTime As Nullable(Of DateTime), VacationTypeCode As String, StartDeviceNumber As Nullable(Of Integer), EndDeviceNumber As Nullable(Of Integer), Closed As Boolean, AutoClosed As Boolean, LastModifiedBy As Nullable(Of Integer), Commit As Boolean)

        ' Writes every field given, including a Nothing end, and stamps LastModifiedOn with the
        ' current time. The update goes through a new TKRecordPrst on the shared DataContext, with
        ' Commit passed on.
        TKRecord.StartDate = StartTime
        TKRecord.EndDate = EndTime
        TKRecord.VacationTypeCode = VacationTypeCode
        TKRecord.StartDeviceNumber = StartDeviceNumber
        TKRecord.EndDeviceNumber = EndDeviceNumber
        TKRecord.Closed = Closed
        TKRecord.AutoClosed = AutoClosed
        TKRecord.LastModifiedOn = Now
        Dim TKRecordPersist As New TKRecordPrst(DataContext)
        TKRecordPersist.Update(TKRecord, Commit)
    End Sub


        ' ConnectToSQLDatabase: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TKPartial.vb).
        Private Function ConnectToSQLDatabase(ByRef DB As SqlConnection, ServerName As String, DatabaseName As String,
            LoginName As String, LoginPassword As String) As Boolean
            Dim ConnectionString As String
            Try
                ' Uses a SQL Server login rather than Windows authentication. Pooling is off, so
                ' each Open makes a new physical connection, and the connect timeout is 30
                ' seconds.
                ConnectionString = "User ID=" & LoginName & ";Password=" & LoginPassword & ";Data Source=" & ServerName & ";Initial Catalog=" & DatabaseName & ";Persist Security Info=True;;Pooling =false;Connect Timeout=30"
                ' As with the file connection, an open connection is closed before its string is
                ' replaced. The same SqlConnection can then be reused.
                If DB.State = ConnectionState.Open Then DB.Close()
                DB.ConnectionString = ConnectionString
                DB.Open()
                ConnectToSQLDatabase = True
            Catch ex As Exception
                ' Any failure, from a bad string to an unreachable server, gives False. The reason
                ' is not passed on or logged here.
                ConnectToSQLDatabase = False
            End Try
        End Function


        ' GetEmployeeStartDateFromTKRecord: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.EmployeeTKRecordHelpers.vb).
    Private Function GetEmployeeStartDateFromTKRecord(clusterCode As String, propertyCode As String, employeeNumber As String, fromDate As DateTime, toDate As DateTime) As Nullable(Of DateTime)
        Dim tkRecord As TKRecord
        ' Reads the records that GetEmployeeTKRecordsbyInterval returns for fromDate to toDate.
        ' The earliest by StartDate is taken.
        Dim q = GetEmployeeTKRecordsbyInterval(clusterCode, propertyCode, employeeNumber, fromDate, toDate)
        tkRecord = (From x In q Order By x.StartDate).FirstOrDefault()
        If tkRecord Is Nothing Then
            ' No record gives a Nothing start. GetAdjustedEndDate then returns its default
            ' DateTime.
            Return Nothing
        Else
            Return tkRecord.StartDate
        End If
    End Function


        ' GetInDevices: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.DevicesAndRecordProcessing.vb).
        Private Function GetInDevices(ClusterCode As String) As List(Of TKDevice)
            ' Direction "E" devices are the in terminals of the cluster.
            Dim InOutDeviceNumbers As List(Of TKDevice) = (From s In GetTKDevices(ClusterCode) Where s.DirectionCode = "E").ToList
            Return InOutDeviceNumbers
        End Function


        ' GetInOutDevices: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.DevicesAndRecordProcessing.vb).
        Private Function GetInOutDevices(ClusterCode As String) As List(Of TKDevice)
            ' Both directions together. This is the terminal list the device-direction reader
            ' filters the access log on.
            Dim InOutDeviceNumbers As List(Of TKDevice) = (From s In GetTKDevices(ClusterCode) Where s.DirectionCode = "E" OrElse s.DirectionCode = "X").ToList
            Return InOutDeviceNumbers
        End Function


        ' GetOutDevices: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.DevicesAndRecordProcessing.vb).
        Private Function GetOutDevices(ClusterCode As String) As List(Of TKDevice)
            ' Direction "X" devices are the out terminals of the cluster.
            Dim InOutDeviceNumbers As List(Of TKDevice) = (From s In GetTKDevices(ClusterCode) Where s.DirectionCode = "X").ToList
            Return InOutDeviceNumbers
        End Function


        ' ProcessTKRecord: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.DevicesAndRecordProcessing.vb).
        Private Sub ProcessTKRecord(ByRef TKRecordsList As List(Of TKRecords), PropertyCode As String, TKNumber As String, EmployeeNumber As String, StartDate As Date, EndDate As Date, StartDeviceNumber As String, EndDeviceNumber As String, ClusterCode As String, RecordType As String, IsFullRecord As Boolean, InRecordCode As String, OutRecordCode As String, TKInterfacesLeaves As List(Of TKInterfaceLeaf), DefaultDateOutToDateIn As Boolean, TKSummaryList As List(Of TKSummary), TKRecordString As String)
            'define the new Tk Record
            Dim NewTKRecord As New TKRecords
            ' Turns one punch, or one full line, into a TKRecords entry in the in-memory list, or
            ' closes an entry already in it. No TK record is written to the database here; the
            ' checks may write error-log rows.
            Log.WriteEntry("Start")
            Dim OldTKRecord As TKRecords
            Dim WasClosed As Boolean
            Dim InterfaceLeave As TKInterfaceLeaf
            Dim OldLeaveTKRecord As TKRecords
            Dim LastAttendanceTkRecord As TKRecords
            'generate new TKRecord from the deviceNumber, TKNumber, EmployeeNumber, RecordDate, TKDevices, TKInterfacesLeaves
            NewTKRecord = GetTkNewRecord(ClusterCode, PropertyCode, TKNumber, EmployeeNumber, StartDate, EndDate, StartDeviceNumber, EndDeviceNumber _
                                         , RecordType, InRecordCode, OutRecordCode, TKInterfacesLeaves, IsFullRecord, DefaultDateOutToDateIn, WasClosed)
            ' WasClosed comes back through the ByRef Leave argument of GetTkNewRecord. It is False
            ' when the record type equals the in or out code and True otherwise, so True selects
            ' the leave path below.
            If Not IsFullRecord Then
                If Not WasClosed Then
                    Log.WriteEntry("The TKrecord is Attendance - not Full Record, try to validate it")
                    ' An attendance punch that passes the checks either closes the employee's
                    ' matching record in the list or is added as a new open record.
                    If ValidateAttendaceNotFullRecords(ClusterCode, PropertyCode, TKRecordsList, NewTKRecord, InRecordCode, OutRecordCode, TKSummaryList, TKRecordString) Then
                        Log.WriteEntry("The TKrecord is Valid")

                        ' Searches the in-memory list, not the database, for this employee's
                        ' record that started at or before the punch and is still open or ends at
                        ' or after it. Example: an open in at 08:00 and an out at 17:00 match, so
                        ' the out closes it.
                        OldTKRecord = (From s In TKRecordsList Where s.ClusterCode = ClusterCode And s.PropertyCode = PropertyCode And s.EmployeeNumber = EmployeeNumber _
                                       And s.StartDate <= NewTKRecord.StartDate And (s.EndDate = Date.MinValue Or (s.EndDate Is Nothing Or s.EndDate >= NewTKRecord.StartDate))).FirstOrDefault

                        If Not OldTKRecord Is Nothing Then
                            ' For an in punch, CloseRecord auto-closes the old record and adds the
                            ' new punch to the list itself. For an out punch it only closes the
                            ' old record. Either way the punch is not added again here.
                            CloseRecord(ClusterCode, PropertyCode, NewTKRecord, OldTKRecord, InRecordCode, OutRecordCode, TKRecordsList, False)
                        Else
                            Log.WriteEntry("add new attendance record")
                            TKRecordsList.Add(NewTKRecord)
                        End If
                    End If
                Else
                    ' Leave path: the leave setup is found by the punch's record type matching
                    ' either its in code or its out code.
                    InterfaceLeave = (From s In TKInterfacesLeaves Where s.InRecordCode = NewTKRecord.RecordType Or s.OutRecordCode = NewTKRecord.RecordType).FirstOrDefault
                    If Not InterfaceLeave Is Nothing Then
                        Log.WriteEntry("The TKrecord is Leave - not Full Record, try to validate it")
                        ' First check: an open attendance ("A") record must exist for the
                        ' employee. If it does, that record is closed as leave and the leave punch
                        ' is added as a new open record.
                        If ValidateLeaveNotFullRecords(ClusterCode, PropertyCode, TKRecordsList, NewTKRecord, InterfaceLeave.InRecordCode, InterfaceLeave.OutRecordCode, "A", TKSummaryList, TKRecordString) Then
                            Log.WriteEntry("The TKrecord is Valid ...")
                            ' Takes the first open record of this employee in the list, of any
                            ' transaction type.
                            LastAttendanceTkRecord = (From s In TKRecordsList Where s.ClusterCode = ClusterCode And s.PropertyCode = PropertyCode And s.EmployeeNumber = EmployeeNumber _
                                                           And (s.EndDate Is Nothing Or s.EndDate = Date.MinValue)).FirstOrDefault
                            'Close this leave which is not full record and it in with a leave full record
                            CloseRecord(ClusterCode, PropertyCode, NewTKRecord, LastAttendanceTkRecord, InRecordCode, OutRecordCode, TKRecordsList, True)
                            Log.WriteEntry("Auto Close last attendance record and add new leave record")
                            TKRecordsList.Add(NewTKRecord)
                        End If
                    End If
                    ' Second check, run after the first one whatever its outcome. The same leave
                    ' setup is looked up again, and this time an open leave ("L") record is
                    ' required.
                    InterfaceLeave = (From s In TKInterfacesLeaves Where s.InRecordCode = NewTKRecord.RecordType Or s.OutRecordCode = NewTKRecord.RecordType).FirstOrDefault
                    If Not InterfaceLeave Is Nothing Then
                        If ValidateLeaveNotFullRecords(ClusterCode, PropertyCode, TKRecordsList, NewTKRecord, InterfaceLeave.InRecordCode, InterfaceLeave.OutRecordCode, "L", TKSummaryList, TKRecordString) Then
                            ' The open leave record of this employee whose record type is this
                            ' leave's in or out code.
                            OldLeaveTKRecord = (From s In TKRecordsList Where s.ClusterCode = ClusterCode And s.PropertyCode = PropertyCode And s.EmployeeNumber = EmployeeNumber _
                                           And (s.EndDate Is Nothing Or s.EndDate = Date.MinValue) And (s.RecordType = InterfaceLeave.InRecordCode Or s.RecordType = InterfaceLeave.OutRecordCode)).FirstOrDefault
                            Log.WriteEntry("Close last Leave record and open new attendance")
                            CloseRecord(ClusterCode, PropertyCode, NewTKRecord, OldLeaveTKRecord, InRecordCode, OutRecordCode, TKRecordsList, True)
                            ' The punch is rebuilt as an attendance punch: InRecordCode is passed
                            ' as its record type, so GetTkNewRecord gives TransTypeCode "A". The
                            ' new open attendance record is then added. The literal False passed
                            ' for Leave receives nothing.
                            NewTKRecord = GetTkNewRecord(NewTKRecord.ClusterCode, NewTKRecord.PropertyCode, NewTKRecord.TKNumber, NewTKRecord.EmployeeNumber, NewTKRecord.StartDate, NewTKRecord.EndDate.GetValueOrDefault, NewTKRecord.StartDeviceNumber, NewTKRecord.EndDeviceNumber _
                                                          , InRecordCode, InRecordCode, OutRecordCode, TKInterfacesLeaves, IsFullRecord, DefaultDateOutToDateIn, False)
                            TKRecordsList.Add(NewTKRecord)
                        End If
                    End If
                End If
            Else
                Log.WriteEntry("The TKrecord is Full Record, try to validate it")
                ' Full records, with in and out on one line, skip the open-record matching. They
                ' are only checked, with the default-date option, and then added.
                If ValidateAttendaceFullRecords(ClusterCode, PropertyCode, TKRecordsList, NewTKRecord, DefaultDateOutToDateIn, EmployeeNumber, TKSummaryList, TKRecordString) Then
                    Log.WriteEntry("The TKrecord is Valid, Add this TK record")
                    TKRecordsList.Add(NewTKRecord)
                End If
            End If
        End Sub


        ' ValidateDate: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.InterfaceValidation.vb).
    ''' <summary>
    ''' Checks only that the date string parses exactly in the given format. Both must be non-empty.
    ''' </summary>
    Private Function ValidateDate(ByVal ClusterCode As String, _
        ByVal PropertyCode As String, _
        ByVal Date_ As String, _
        ByVal DateFormat As String, _
        ByVal TKSummaryList As List(Of TKSummary), _
        ByVal TKRecordString As String) As Boolean

        Log.WriteEntry("Start", EventLogEntryType.Information)

        If String.IsNullOrEmpty(Date_) Then
            Log.WriteEntry("Inavlid Record, No Date in the record.", EventLogEntryType.Information)
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "No Date in the record.", "", "")
            Return False
        End If

        If String.IsNullOrEmpty(DateFormat) Then
            Log.WriteEntry("Inavlid Record, No Date Format in the record.", EventLogEntryType.Information)
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "No Date Format in the record.", "", "")
            Return False
        End If

        Dim DateParsed As System.DateTime
        Try
            ' ParseExact with a Nothing provider uses the current culture, and the format must
            ' cover the whole text. Example: "073000" with "HHmmss" parses, but "7:30" does not.
            ' The parsed value is not kept; callers parse again after True.
            DateParsed = Date.ParseExact(Date_, DateFormat, Nothing)
        Catch ex As Exception
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Date string :" & Date_ & " was not recognized as a valid DateTime when convert it using format: " & DateFormat, "", "")
            Log.WriteEntry("Inavlid Record, " & _
                "Date string :" & Date_ & " was not recognized as a valid DateTime when convert it using format: " & DateFormat, EventLogEntryType.Information)
            Return False
        End Try

        Log.WriteEntry("End, Valid Date", EventLogEntryType.Information)
        Return True
    End Function


        ' ValidateDeviceByDeviceNumber: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.InterfaceValidation.vb).
    Private Function ValidateDeviceByDeviceNumber(ByVal ClusterCode As String, _
        ByVal PropertyCode As String, _
        ByVal DeviceNumber As String, _
        ByVal TKSummaryList As List(Of TKSummary), _
        ByVal TKRecordString As String) As Boolean

        Log.WriteEntry("Start", EventLogEntryType.Information)

        If String.IsNullOrEmpty(DeviceNumber) Then
            Log.WriteEntry("Inavlid Record, No Device Numbe in the Record.", EventLogEntryType.Information)
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "No Device Numbe in the Record.", "", "")
            Return False
        End If

        ' A non-numeric DeviceNumber makes the record invalid. A decimal string
        ' is rounded to the nearest integer.
        Dim DeviceNumberValue As Integer
        Try
            ' CInt rounds halves to the even number, so "2.5" looks up device 2 and "3.5" looks up
            ' device 4.
            DeviceNumberValue = CInt(DeviceNumber)
        Catch ex As Exception
            Log.WriteEntry("Inavlid Record, Device Number " & DeviceNumber & " is not a valid number", EventLogEntryType.Information)
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Device Number " & DeviceNumber & " is not a valid number", "", "")
            Return False
        End Try
        ' The device is looked up by cluster and number only. PropertyCode is used in neither
        ' lookup, so a device of another property in the cluster passes.
        Dim Device As Entities.Extensions.Views.Setup.Scouter.Device = Me.GetST.GetTimeKeepingDeviceView(ClusterCode, DeviceNumberValue)
        If Device Is Nothing Then
            Log.WriteEntry("Inavlid Record, Device with Number " & DeviceNumber & " does not exists", EventLogEntryType.Information)
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Device with Number " & DeviceNumber & " does not exists", "", "")
            Return False
        End If

        Log.WriteEntry("End, Valid Device Number", EventLogEntryType.Information)
        Return True
    End Function


        ' ValidateEmployeeByTKNumber: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.InterfaceValidation.vb).
    Private Function ValidateEmployeeByTKNumber(ByVal ClusterCode As String, _
        ByVal PropertyCode As String, _
        ByVal TKNumber As String, _
        ByVal TKSummaryList As List(Of TKSummary), _
        ByVal TKRecordString As String) As Boolean

        Log.WriteEntry("Start", EventLogEntryType.Information)

        If String.IsNullOrEmpty(TKNumber) Then
            Log.WriteEntry("Inavlid Record, No Employee TKNumber in the record.", EventLogEntryType.Information)
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "No Employee TKNumber in the record.", "", "")
            Return False
        End If

        ' The TK number is looked up in the cluster only, so an employee of any property of the
        ' cluster is accepted. The delimited and fixed-width readers then switch to that
        ' employee's property.
        Dim Employee As Employee = Me.GetEmployeeByTKNumber(ClusterCode, TKNumber)
        If Employee Is Nothing Then
            Log.WriteEntry("Inavlid Record, " & "Employee TKNumber :" & TKNumber & " has no profile", EventLogEntryType.Information)
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Employee TKNumber :" & TKNumber & " has no profile", "", "")
            Return False
        End If

        Log.WriteEntry("End, Valid Employee TKNumber", EventLogEntryType.Information)
        Return True
    End Function


        ' CloseRecord: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TKPartial.vb).
        Private Sub CloseRecord(ClusterCode As String, PropertyCode As String, TK As TKRecords, TargetRecord As TKRecords, InRecordCode As String, OutRecordCode As String, TKRecordsList As List(Of TKRecords), IsLeave As Boolean)
            ' The two starts are put in order, so Hours is the gap between them whichever came
            ' first. A Nothing TargetRecord throws NullReferenceException here.
            Dim FirstDate As Date = TargetRecord.StartDate
            Dim LastDate As Date = TK.StartDate
            If TK.StartDate < TargetRecord.StartDate Then
                FirstDate = TK.StartDate
                LastDate = TargetRecord.StartDate
            End If
            ' TKMaximumHours of the setup, as whole hours through CInt. A value of 0 turns off the
            ' maximum-hours rule below.
            Dim LogicalHours As Integer = CInt(GetST.GetScouterSetup(ClusterCode, PropertyCode).TKMaximumHours)
            Dim DiffTime As TimeSpan = (LastDate - FirstDate)
            Dim Hours As Double = DiffTime.TotalHours
            If Not IsLeave Then
                ' An in punch while a record is open: the old record is closed with no end date
                ' and marked auto-closed, and its end device is set to the punch's start device.
                ' The punch is added as the next open record.
                If TK.RecordType = InRecordCode Then
                    'In record: update last attendance record and insert in record //close last OUT record.
                    '1. Add extra [IN] as new attendance record
                    '2. Close last [OUT] as new attendance record
                    '3. Last OUT record has no corresponding [IN] ==== auto close current IN record
                    Log.WriteEntry("Auto Close last record and add new attendance record")
                    With TargetRecord
                        ' An empty start device on the punch leaves the closed record with no end
                        ' device.
                        .EndDeviceNumber = IIf(TK.StartDeviceNumber = "", Nothing, TK.StartDeviceNumber)
                        .AutoClosed = True
                        .EndDate = Nothing
                        .Closed = True
                        ' ChangeType "U" marks an update. A record that already has a mark, such
                        ' as "I" from GetTkNewRecord for a record added in this import, keeps its
                        ' mark.
                        .ChangeType = IIf(.ChangeType = "", "U", .ChangeType)
                    End With
                    TKRecordsList.Add(TK)
                ElseIf TK.RecordType = OutRecordCode Then
                    Log.WriteEntry("Close last record ... ")
                    With TargetRecord
                        ' An out punch closes the record at the punch time unless the gap reaches
                        ' the maximum hours; the record is then closed with no end. Example:
                        ' maximum 16, in at 08:00 and out at 17:00 give 9 hours and an end of
                        ' 17:00. An out the next day at 09:00 gives 25 hours and no end.
                        .EndDeviceNumber = IIf(TK.StartDeviceNumber = "", Nothing, TK.StartDeviceNumber)
                        'Logic Check
                        .EndDate = IIf(Hours >= 0 AndAlso LogicalHours <> 0 AndAlso Hours >= LogicalHours, Nothing, TK.StartDate)
                        .Closed = True
                        .ChangeType = IIf(.ChangeType = "", "U", .ChangeType)
                    End With
                End If
            Else
                ' Leave path: the target is closed and auto-closed under the same maximum-hours
                ' rule, ending at the leave punch's start.
                With TargetRecord
                    .EndDeviceNumber = IIf(TK.StartDeviceNumber = "", Nothing, TK.StartDeviceNumber)
                    .EndDate = IIf(Hours >= 0 AndAlso LogicalHours <> 0 AndAlso Hours >= LogicalHours, Nothing, TK.StartDate)
                    .Closed = True
                    .AutoClosed = True
                    .ChangeType = IIf(.ChangeType = "", "U", .ChangeType)
                End With
            End If
        End Sub


        ' GetTkNewRecord: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.OpenedAndNewRecords.vb).
        Private Function GetTkNewRecord(ClusterCode As String, PropertyCode As String, TKNumber As String, EmployeeNumber As String, StartDate As Date, EndDate As Date,
                                        StartDeviceNumber As String, EndDeviceNumber As String, RecordType As String, InRecordCode As String, OutRecordCode As String,
                                        TKInterfacesLeaves As List(Of TKInterfaceLeaf), IsFullRecord As Boolean, DefaultDateOutToDateIn As Boolean, ByRef Leave As Boolean) As TKRecords
            Dim TKR As New TKRecords
            ' Leave starts True and is cleared only when the record type equals the in or out
            ' code. The caller reads it back through ByRef, so a type matching neither code
            ' reports True even when no leave matches it.
            Leave = True
            Log.WriteEntry("Start", 1)
            Log.WriteEntry("Make new TK Record with ClusterCode = " & ClusterCode & ", PropertyCode = " & PropertyCode & ", EmployeeNumber = " & EmployeeNumber &
                           ", StartDate = " & StartDate.ToString & ", EndDate = " & EndDate.ToString & ", StartDeviceNumber = " & StartDeviceNumber &
                           ", EndDeviceNumber = " & EndDeviceNumber & ", RecordType = " & RecordType & ", InRecordCode = " & InRecordCode & ", OutRecordCode = " & OutRecordCode &
                           ", TKInterfacesLeaves count = " & If(TKInterfacesLeaves Is Nothing, 0, TKInterfacesLeaves.Count) & ", IsFullRecord = " & IsFullRecord &
                           ", DefaultDateOutToDateIn = " & DefaultDateOutToDateIn & ", Leave = " & Leave)
            With TKR
                .ClusterCode = ClusterCode
                .PropertyCode = PropertyCode
                .EmployeeNumber = EmployeeNumber
                .StartDate = StartDate
                If IsFullRecord Then
                    If DefaultDateOutToDateIn Then
                        ' With DefaultDateOutToDateIn, the out time of day is put on the in date.
                        ' Example: an in at 08:00 with an out field of 17:00 gives 17:00 on the
                        ' in's date. An out of 06:00 after a 22:00 in gives an end before the
                        ' start.
                        Dim NewDateONLY As New Date(StartDate.Year, StartDate.Month, StartDate.Day, EndDate.Hour, EndDate.Minute, EndDate.Second)
                        .EndDate = NewDateONLY
                    Else
                        .EndDate = EndDate
                    End If
                    ' A missing end device is stored as "" rather than Nothing. The start device
                    ' below is treated the same way.
                    .EndDeviceNumber = IIf(String.IsNullOrEmpty(EndDeviceNumber), "", EndDeviceNumber)
                Else
                    ' Not a full record, so the record stays open with no end and no end device.
                    .EndDate = Nothing
                End If
                .StartDeviceNumber = IIf(String.IsNullOrEmpty(StartDeviceNumber), "", StartDeviceNumber)
                ' The in code is tested before the out code, so a type equal to both is taken as
                ' in. Both give transaction type "A".
                If RecordType = InRecordCode Then
                    .RecordType = InRecordCode
                    .TransTypeCode = "A"
                    Leave = False
                ElseIf RecordType = OutRecordCode Then
                    .RecordType = OutRecordCode
                    .TransTypeCode = "A"
                    Leave = False
                End If
                ' The list's Count is used as a Boolean and is true when it is not zero.
                ' ProcessBuildInRecord passes an empty list, which gives False here. A leaf's in
                ' code is searched before its out code, and a type matching no leaf sets neither
                ' RecordType nor TransTypeCode.
                If Leave AndAlso TKInterfacesLeaves.Count Then
                    Dim TKInterfaceLeaf As TKInterfaceLeaf = TKInterfacesLeaves.Where(Function(i) i.InRecordCode = RecordType).FirstOrDefault
                    If TKInterfaceLeaf IsNot Nothing Then
                        .RecordType = TKInterfaceLeaf.InRecordCode
                        .TransTypeCode = "L"
                        .VacationTypeCode = TKInterfaceLeaf.VacationTypeCode
                    Else
                        TKInterfaceLeaf = TKInterfacesLeaves.Where(Function(i) i.OutRecordCode = RecordType).FirstOrDefault
                        If TKInterfaceLeaf IsNot Nothing Then
                            .RecordType = TKInterfaceLeaf.OutRecordCode
                            .TransTypeCode = "L"
                            .VacationTypeCode = TKInterfaceLeaf.VacationTypeCode
                        End If
                    End If
                End If
                .AutoClosed = False
                ' Only full records start closed. Others stay open until CloseRecord or a later
                ' update closes them.
                If IsFullRecord Then .Closed = True
                ' ChangeType "I" marks a record created in this import. CloseRecord keeps this
                ' mark rather than switching it to "U".
                .ChangeType = "I"
                .TKNumber = TKNumber
            End With
            Log.WriteEntry("Return TKRecord with ClusterCode = " & TKR.ClusterCode & ", PropertyCode = " & TKR.PropertyCode & ", EmployeeNumber = " & TKR.EmployeeNumber &
                           ", StartDate = " & TKR.StartDate.ToString & ", EndDate = " & TKR.EndDate.ToString & ", StartDeviceNumber = " & TKR.StartDeviceNumber &
                           ", EndDeviceNumber = " & TKR.EndDeviceNumber & ", RecordType = " & TKR.RecordType & ", TransTypeCode = " & TKR.TransTypeCode &
                           ", VacationTypeCode = " & TKR.VacationTypeCode & ", AutoClosed = " & TKR.AutoClosed)
            Return TKR
        End Function


        ' ValidateAttendaceNotFullRecords: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.InterfaceValidation.vb).
    ''' <summary>
    ''' Check the last in-record of the employee 
    ''' </summary>
    ''' <param name="ClusterCode"></param>
    ''' <param name="PropertyCode"></param>
    ''' <param name="TKRecordsList"></param>
    ''' <param name="TK"></param>
    ''' <param name="InRecordCode"></param>
    ''' <param name="OutRecordCode"></param>
    ''' <param name="TKSummaryList"></param>
    ''' <param name="TKRecordString"></param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Private Function ValidateAttendaceNotFullRecords(ByVal ClusterCode As String, _
        ByVal PropertyCode As String, _
        ByVal TKRecordsList As List(Of TKRecords), _
        ByVal TK As TKRecords, _
        ByVal InRecordCode As String, _
        ByVal OutRecordCode As String, _
        ByVal TKSummaryList As List(Of TKSummary), _
        ByVal TKRecordString As String) As Boolean

        Log.WriteEntry("Start", EventLogEntryType.Information)

        ' Two setup values drive the checks: DoubleSwipeInterval in minutes and TKMaximumHours in
        ' hours, where 0 means no maximum.
        Dim DoubleSwipeInterval As Integer = Me.GetST.GetScouterSetup(ClusterCode, PropertyCode).DoubleSwipeInterval
        Log.WriteEntry("Get Double Swipe Interval, value = " & DoubleSwipeInterval, EventLogEntryType.Information)

        Dim TKMaximumHours As Integer = Me.GetST.GetScouterSetup(ClusterCode, PropertyCode).TKMaximumHours
        Log.WriteEntry("Get TKMaximum Hours, Value = " & TKMaximumHours, EventLogEntryType.Information)

        ' Duplicates are rejected first, using transaction type "A".
        If Not Me.CheckIfDuplicateRecord(TKRecordsList, TK, TKSummaryList, TKRecordString, "A") Then
            Return False
        End If

        Log.WriteEntry("Get Last Check In Record ", EventLogEntryType.Information)
        ' The open record is the first in the in-memory list with no end for this employee number,
        ' of any cluster, property or type. A record whose end is MinValue does not count as open
        ' here.
        Dim LastCheckIn As TKRecords = TKRecordsList.Where(Function(x) x.EndDate Is Nothing _
                                                                                    AndAlso x.EmployeeNumber = TK.EmployeeNumber).FirstOrDefault
        If LastCheckIn IsNot Nothing Then
            Log.WriteEntry("Last Check In Record " & LastCheckIn.StartDate.ToString, EventLogEntryType.Information)
            ' LowDate and HighDate hold the two times in order, so the gap below is never
            ' negative. An in punch earlier than the open record swaps them; an out punch earlier
            ' than it is rejected.
            Dim MaxDate As System.DateTime = LastCheckIn.StartDate, LowDate As System.DateTime = MaxDate, HighDate As System.DateTime = TK.StartDate
            If TK.RecordType = InRecordCode Then
                If TK.StartDate < MaxDate Then
                    LowDate = TK.StartDate
                    HighDate = MaxDate
                End If
            ElseIf TK.RecordType = OutRecordCode Then
                If TK.StartDate < MaxDate Then
                    Log.WriteEntry("Invalid Record, Out-record date:" & TK.StartDate.ToString & _
                                                " is less than in-record date: " & MaxDate.ToString & " , Record discarded", EventLogEntryType.Information)
                    Me.AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, TKErrors.OutRecordLessThanInRecord, _
                                    "Out-record date less than in-record , Record discarded")
                    Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Out-record date:" & TK.StartDate.ToString & " is less than in-record date: " & MaxDate.ToString & " , Record discarded", TK.RecordType, "")
                    Return False
                End If
            End If


            ' A second punch within DoubleSwipeInterval minutes on the same calendar day is
            ' rejected as a double swipe. Example: an interval of 5, an open in at 08:00 and a
            ' punch at 08:03 give 3 minutes and are rejected. Punches on different dates never
            ' meet this rule.
            If LowDate.Date = HighDate.Date AndAlso (HighDate - LowDate).TotalMinutes < DoubleSwipeInterval Then
                Me.AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, TKErrors.EmployeeNotAllowedToSwipeIn, _
                "Employee Not Allowed To Swipe In")
                Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Employee Not Allowed To Swipe In", TK.RecordType, "")
                Log.WriteEntry("Invalid Record, Employee Not Allowed To Swipe In", EventLogEntryType.Information)
                Return False
            End If

            ' For an in punch while a record is open, a gap of at least TKMaximumHours accepts the
            ' punch, and CloseRecord will auto-close the old record. A shorter gap, or any gap
            ' when the maximum is 0, rejects it. Example: maximum 16, open in at 08:00 and an in
            ' the next day at 07:00 give 23 hours and are accepted.
            Dim Theoretical As Double = (HighDate - LowDate).TotalHours
            'In record
            If TK.RecordType = InRecordCode Then
                'Check if the hours exceed the Maximum TK
                If Theoretical >= 0 Then
                    If TKMaximumHours <> 0 And Theoretical >= TKMaximumHours Then
                        Me.AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, TKErrors.AutoClosedRecord, _
                        "Auto Closed Record")
                        Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Imported", "Auto Closed Record", TK.RecordType, "")
                        Log.WriteEntry("Auto Closed Record", EventLogEntryType.Information)
                        Return True
                    End If

                    Me.AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, TKErrors.UnclosedInRecord, _
                        "Unclosed In Record ")
                    Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Unclosed In Record ", TK.RecordType, "")
                    Log.WriteEntry("Invalid Record, Unclosed In Record ", EventLogEntryType.Information)
                    Return False
                End If
            End If
        Else
            ' With no open record, an in punch opens one, while an out punch has nothing to close
            ' and is rejected.
            If TK.RecordType = InRecordCode Then
                Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Imported", "", TK.RecordType, "")
                Log.WriteEntry("Unclosed In Record ", EventLogEntryType.Information)
                Return True
            Else
                Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Out Record without In Record", TK.RecordType, "")
                Log.WriteEntry("Invalid Record, Out Record without In Record", EventLogEntryType.Information)
                Return False
            End If
        End If

        ' Reached by an out punch that is neither earlier than the open record nor a double swipe.
        ' ProcessTKRecord then closes that record with it.
        Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Imported", "", TK.RecordType, "")
        Return True
    End Function


        ' ValidateLeaveNotFullRecords: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.InterfaceValidation.vb).
    ''' <summary>
    ''' Like the attendance check, but the open record can be narrowed by transaction type, and a
    ''' record with no open record is always rejected.
    ''' </summary>
    Private Function ValidateLeaveNotFullRecords(ByVal ClusterCode As String, _
           ByVal PropertyCode As String, _
           ByVal TKRecordsList As List(Of TKRecords), _
           ByVal TK As TKRecords, _
           ByVal InRecordCode As String, _
           ByVal OutRecordCode As String, _
           ByVal TransTypeCode As String, _
           ByVal TKSummaryList As List(Of TKSummary), _
            ByVal TKRecordString As String) As Boolean

        Log.WriteEntry("Start", EventLogEntryType.Information)

        Dim DoubleSwipeInterval As Integer = Me.GetST.GetScouterSetup(ClusterCode, PropertyCode).DoubleSwipeInterval
        Log.WriteEntry("Get Double Swipe Interval, value = " & DoubleSwipeInterval, EventLogEntryType.Information)

        Dim TKMaximumHours As Integer = Me.GetST.GetScouterSetup(ClusterCode, PropertyCode).TKMaximumHours
        Log.WriteEntry("Get TKMaximum Hours, Value = " & TKMaximumHours, EventLogEntryType.Information)

        If Not Me.CheckIfDuplicateRecord(TKRecordsList, TK, TKSummaryList, TKRecordString, TransTypeCode) Then
            Return False
        End If

        Log.WriteEntry("Get Last Check In Record ", EventLogEntryType.Information)
        ' LastCheckIn is typed Object, so the reads of StartDate below are late-bound.
        Dim LastCheckIn As Object
        ' An empty TransTypeCode looks at any open record of the employee; otherwise only one of
        ' that transaction type counts. ProcessTKRecord passes "A" and "L".
        If TransTypeCode = "" Then
            LastCheckIn = TKRecordsList.Where(Function(x) x.EndDate Is Nothing _
                                                                    AndAlso x.EmployeeNumber = TK.EmployeeNumber).FirstOrDefault
        Else
            LastCheckIn = TKRecordsList.Where(Function(x) x.EndDate Is Nothing _
                                                                    AndAlso x.EmployeeNumber = TK.EmployeeNumber And x.TransTypeCode = TransTypeCode).FirstOrDefault
        End If

        If LastCheckIn IsNot Nothing Then
            Log.WriteEntry("Last Check In Record " & LastCheckIn.StartDate.ToString, EventLogEntryType.Information)
            ' MaxDate is also an Object, and LowDate and HighDate are converted to Date from it.
            Dim MaxDate As Object = LastCheckIn.StartDate, LowDate As Date = MaxDate, HighDate As Date = TK.StartDate
            If TK.RecordType = InRecordCode Then
                If TK.StartDate < MaxDate Then
                    LowDate = TK.StartDate
                    HighDate = MaxDate
                End If
            ElseIf TK.RecordType = OutRecordCode Then
                If TK.StartDate < MaxDate Then
                    Log.WriteEntry("Invalid Record, " & "Out-record date:" & TK.StartDate.ToString & _
                                               " is less than in-record date: " & MaxDate.ToString & " , Record discarded", EventLogEntryType.Information)
                    Me.AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, TKErrors.OutRecordLessThanInRecord, _
                                   "Out-record less than in-record , Record discarded")
                    Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Out-record date:" & TK.StartDate.ToString & " is less than in-record date: " & MaxDate.ToString & " , Record discarded", TK.RecordType, "")
                    Return False
                End If
            End If

            ' The same double-swipe rule as for attendance applies. There is no maximum-hours
            ' check, so any punch outside the interval is accepted.
            If LowDate.Date = HighDate.Date AndAlso (HighDate - LowDate).TotalMinutes < DoubleSwipeInterval Then
                Me.AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, TKErrors.EmployeeNotAllowedToSwipeIn, _
                "Employee Not Allowed To Swipe In")
                Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Employee Not Allowed To Swipe In", TK.RecordType, "")
                Log.WriteEntry("Invalid Record, Employee Not Allowed To Swipe In", EventLogEntryType.Information)
                Return False

            End If

        Else

            ' No open record of the wanted type rejects the punch, whether it carries the in code
            ' or the out code.
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Employee has no in-record, out record discarded", TK.RecordType, "")
            Me.AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, TKErrors.EmployeeHasNoInRecordOutRecordDiscarded, _
            "Employee has no in-record, out record discarded")
            Log.WriteEntry("Invalid Record, Employee has no in-record, out record discarded", EventLogEntryType.Information)
            Return False
        End If

        Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Imported", "", TK.RecordType, "")

        Return True
    End Function


        ' GetTotalGaps: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/TK/TK.Monitor.vb).
        ''' <summary>
        ''' The minutes between the employee's attendance records of the date (out, then in again),
        ''' by which the expected end of the working hours moves. No employee gives 0.
        ''' </summary>
        Private Function GetTotalGaps(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TheDate As Date, ShiftCode As String) As Decimal
            If String.IsNullOrEmpty(EmployeeNumber) Then Return 0D
            Dim FromDate As Date = TheDate.Date
            Dim ToDate As Date = FromDate.AddDays(1)
            ' Only attendance ("A") records that start on TheDate's calendar day, from midnight up
            ' to the next midnight, are read, in start order.
            Dim Records = (From R In New TKRecordPrst(DataContext).GetAll()
                           Where R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode AndAlso R.EmployeeNumber = EmployeeNumber AndAlso
                                 R.TransTypeCode = "A" AndAlso R.StartDate >= FromDate AndAlso R.StartDate < ToDate
                           Order By R.StartDate).ToList()
            Dim Gaps As Decimal = 0D
            ' Each gap runs from one record's end to the next record's start; an open previous
            ' record or an overlap adds nothing. Example: 08:00 to 12:00 and 12:30 to 17:00 give
            ' 30 minutes. A third record starting at 16:00 adds 0, as it begins before 17:00.
            For i = 1 To Records.Count - 1
                Dim PreviousEnd = Records(i - 1).EndDate
                If PreviousEnd.HasValue AndAlso Records(i).StartDate > PreviousEnd.Value Then
                    Gaps += CDec((Records(i).StartDate - PreviousEnd.Value).TotalMinutes)
                End If
            Next
            Return Gaps
        End Function


        ' HandleShazaInterfaceRecords: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/TK/TK.DailySheet.vb).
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
            ' A fixed-size flag or an empty delimiter selects fixed-width reading; otherwise each
            ' line is split on the delimiter.
            If TheInterface.FixedSize OrElse String.IsNullOrEmpty(TheInterface.ImportDelimiter) Then
                HandleFixedSizeInterface(TKRecordsList, ClusterCode, InterfaceDetails, TheInterface.FullRecords, TheInterface.FilePath, PropertyCode, TheInterface.InRecordCode, TheInterface.OutRecordCode, TKInterfacesLeaves, TheInterface.DefaultDateOutToDateIn, TKSummaryList)
            Else
                HandleDelimiteredInterface(TKRecordsList, ClusterCode, InterfaceDetails, TheInterface.FullRecords, TheInterface.FilePath, PropertyCode, TheInterface.ImportDelimiter, TheInterface.InRecordCode, TheInterface.OutRecordCode, TKInterfacesLeaves, TheInterface.DefaultDateOutToDateIn, TKSummaryList)
            End If
            ' True once the file exists, whatever its lines held. Errors in single lines go only
            ' to TKSummaryList.
            Return True
        End Function


        ' HandleDelimiteredInterface: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.NGAAndUserDefinedInterfaces.vb).
        ''' <summary>
        ''' The fields below are declared outside the loop, so a value not set on a line keeps its
        ''' earlier value. OutDate stays New Date unless the layout has a DateOut field. Fields are
        ''' read in InterfaceDetails order.
        ''' </summary>
        Private Sub HandleDelimiteredInterface(ByRef TKRecordsList As List(Of TKRecords), ClusterCode As String, InterfaceDetails As List(Of TKInterfaceDetail), IsFullRecord As Boolean, FilePath As String, PropertyCode As String, ImportDelimiter As String, ByVal InRecordCode As String, ByVal OutRecordCode As String, TKInterfacesLeaves As List(Of TKInterfaceLeaf), DefaultDateOutToDateIn As Boolean, TKSummaryList As List(Of TKSummary))
            Log.WriteEntry("Start", System.Diagnostics.SourceLevels.Critical)
            Dim fReader As System.IO.StreamReader = Nothing
            'TKRecords parameters

            Dim ln As String = ""
            Dim EmployeeNumber As String = ""
            Dim InDevice, OutDevice, RecordType As String
            InDevice = ""
            OutDevice = ""
            RecordType = ""
            Dim TKSingleValueList As New List(Of String)

            Dim InDate, OutDate As Date
            InDate = New Date
            OutDate = New Date
            Dim TKNumber As String = ""

            If My.Computer.FileSystem.FileExists(FilePath) Then
                Dim CallerPropertyCode As String = PropertyCode
                fReader = New System.IO.StreamReader(FilePath)
                Log.WriteEntry("Start reading File: " & FilePath, System.Diagnostics.SourceLevels.Critical)
                While fReader.EndOfStream = False
                    ln = fReader.ReadLine
                    PropertyCode = CallerPropertyCode
                    Try
                        Log.WriteEntry("Read Record : " & ln, System.Diagnostics.SourceLevels.Critical)
                        ' Blank lines are skipped without a summary entry.
                        If String.IsNullOrEmpty(ln) Then
                            Log.WriteEntry("Empty Record, Skip", System.Diagnostics.SourceLevels.Critical)
                            Continue While
                        End If
                        ' CChar keeps only the first character of ImportDelimiter. Example:
                        ' "A,B,C" with "," gives three fields. A value that holds the delimiter
                        ' adds a field, so the count check below rejects that line.
                        TKSingleValueList = ln.Split(CChar(ImportDelimiter)).ToList
                        ' The field count must equal the number of interface details exactly. More
                        ' fields are rejected as well as fewer.
                        If TKSingleValueList.Count <> InterfaceDetails.Count Then
                            Log.WriteEntry("Invalid Record, TK Record fields count is less than TK interface details records", System.Diagnostics.SourceLevels.Critical)
                            AppendToSummaryLog(TKSummaryList, ln, "Invalid", "TK Record fields count is less than TK interface details records")
                            Continue While
                        End If

                        ' FieldPosition is 1-based, so position 1 is the first split field. The
                        ' fields are handled in the order of the details, so a TKNumber detail
                        ' listed early changes PropertyCode for the later checks.
                        For Each InterfaceDet As TKInterfaceDetail In InterfaceDetails
                            Select Case InterfaceDet.FieldValue
                                'TK Record Parameters
                                Case "EmployeeNumber"
                                    EmployeeNumber = TKSingleValueList(InterfaceDet.FieldPosition - 1)
                                    Log.WriteEntry("Read Employee Number field from the record, field value : " & EmployeeNumber, System.Diagnostics.SourceLevels.Critical)
                                    If Not ValidateEmployeeByEmployeeNumber(ClusterCode, PropertyCode, EmployeeNumber, TKSummaryList, ln) Then
                                        ' Continue While inside the For Each skips the remaining
                                        ' fields and ProcessTKRecord and moves to the next line.
                                        ' The check has already written the summary entry.
                                        Continue While
                                    End If
                                    Dim TheEmployee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
                                    ' An EmployeeNumber field also sets TKNumber from the
                                    ' employee's profile, which the number check has already
                                    ' confirmed to be non-empty.
                                    TKNumber = TheEmployee.TKNumber
                                Case "TKNumber"
                                    TKNumber = TKSingleValueList(InterfaceDet.FieldPosition - 1)
                                    Log.WriteEntry("Read TKNumber field from the record, field value : " & TKNumber, System.Diagnostics.SourceLevels.Critical)
                                    If Not ValidateEmployeeByTKNumber(ClusterCode, PropertyCode, TKNumber, TKSummaryList, ln) Then
                                        Continue While
                                    End If
                                    Dim TheEmployee As Employee = GetEmployeeByTKNumber(ClusterCode, TKNumber)
                                    EmployeeNumber = TheEmployee.EmployeeNumber
                                    ' This overwrites the PropertyCode parameter for the rest of
                                    ' this line; the next line starts again from the caller's
                                    ' property. It also changes the property that checks in
                                    ' later fields use.
                                    PropertyCode = TheEmployee.PropertyCode
                                Case "Date", "DateIn"
                                    Dim DateVal As String = TKSingleValueList(InterfaceDet.FieldPosition - 1)
                                    Log.WriteEntry("Read Date/DateIn field from the record, field value : " & DateVal, System.Diagnostics.SourceLevels.Critical)
                                    If Not ValidateDate(ClusterCode, PropertyCode, DateVal, InterfaceDet.FieldFormat, TKSummaryList, ln) Then
                                        Continue While
                                    End If
                                    ' The field's own FieldFormat parses the value, so the in date
                                    ' and the out date can have different formats.
                                    InDate = Date.ParseExact(DateVal, InterfaceDet.FieldFormat, Nothing)
                                Case "DateOut"
                                    Dim DateVal As String = TKSingleValueList(InterfaceDet.FieldPosition - 1)
                                    Log.WriteEntry("Read DateOut field from the record, field value : " & DateVal, System.Diagnostics.SourceLevels.Critical)
                                    If Not ValidateDate(ClusterCode, PropertyCode, DateVal, InterfaceDet.FieldFormat, TKSummaryList, ln) Then
                                        Continue While
                                    End If
                                    OutDate = Date.ParseExact(DateVal, InterfaceDet.FieldFormat, Nothing)
                                Case "Device", "DeviceIn"
                                    Dim DeviceCode As String = TKSingleValueList(InterfaceDet.FieldPosition - 1)
                                    Log.WriteEntry("Read Device/DeviceIn field from the record, field value : " & DeviceCode, System.Diagnostics.SourceLevels.Critical)
                                    If Not ValidateDeviceByDeviceNumber(ClusterCode, PropertyCode, DeviceCode, TKSummaryList, ln) Then
                                        Continue While
                                    End If
                                    InDevice = DeviceCode
                                Case "DeviceOut"
                                    Dim DeviceCode As String = TKSingleValueList(InterfaceDet.FieldPosition - 1)
                                    Log.WriteEntry("Read DeviceOut field from the record, field value : " & DeviceCode, System.Diagnostics.SourceLevels.Critical)
                                    If Not ValidateDeviceByDeviceNumber(ClusterCode, PropertyCode, DeviceCode, TKSummaryList, ln) Then
                                        Continue While
                                    End If
                                    OutDevice = DeviceCode
                                Case "RecordType"
                                    RecordType = TKSingleValueList(InterfaceDet.FieldPosition - 1)
                                    Log.WriteEntry("Read RecordType field from the record, field value : " & RecordType, System.Diagnostics.SourceLevels.Critical)
                                    ' The record type is checked with the interface's leave list
                                    ' and its in and out codes.
                                    If Not ValidateRecordType(ClusterCode, PropertyCode, RecordType, TKSummaryList, ln, TKInterfacesLeaves, InRecordCode, OutRecordCode) Then
                                        Continue While
                                    End If
                            End Select
                        Next
                        'Call the Common import Function to handle common validation and handle Tk Records and Summary Logs

                        ProcessTKRecord(TKRecordsList, PropertyCode, TKNumber, EmployeeNumber, InDate, OutDate, InDevice, OutDevice, ClusterCode, RecordType, IsFullRecord, InRecordCode, OutRecordCode, TKInterfacesLeaves, DefaultDateOutToDateIn, TKSummaryList, ln)

                    Catch ex As Exception
                        ' Any exception on a line, such as a FieldPosition beyond the split
                        ' fields, is logged with the line as the summary key, and reading goes on.
                        Log.WriteEntry("Error : " & ex.Message, System.Diagnostics.SourceLevels.Critical)
                        AppendToSummaryLog(TKSummaryList, ln, "Invalid", ex.Message)
                    End Try
                End While
                fReader.Dispose()
                fReader.Close()
                fReader = Nothing
            Else
                Log.WriteEntry("Interface file path : " & FilePath & " does not exists", System.Diagnostics.SourceLevels.Critical)
            End If
        End Sub


        ' HandleFixedSizeInterface: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/TK/TK.DailySheet.vb).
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
            ' ReadAllLines reads the whole file at once and closes it before any line is
            ' processed.
            For Each ln As String In System.IO.File.ReadAllLines(FilePath)
                PropertyCode = CallerPropertyCode
                Try
                    If String.IsNullOrEmpty(ln) Then Continue For
                    ' Every value is reset for each line here. A field missing from the layout
                    ' therefore stays empty, or keeps the default Date for the dates.
                    Dim EmployeeNumber As String = "", TKNumber As String = "", InDevice As String = "", OutDevice As String = "", RecordType As String = ""
                    Dim InDate, OutDate As Date
                    Dim Valid As Boolean = True
                    For Each InterfaceDet As TKInterfaceDetail In InterfaceDetails
                        Dim Start As Integer = InterfaceDet.FieldPosition - 1
                        ' A detail with no FieldSize runs to the end of the line. Example:
                        ' position 10 with no size on a 30-character line takes 21 characters,
                        ' from index 9.
                        Dim Size As Integer = If(InterfaceDet.FieldSize, ln.Length - Start)
                        ' A field reaching past the end of the line, or with a position below 1,
                        ' makes the line invalid. Example: a 20-character line with position 15
                        ' and size 8 needs 22 characters and is rejected.
                        If Start < 0 OrElse Start + Size > ln.Length Then
                            AppendToSummaryLog(TKSummaryList, ln, "Invalid", "TK Record is shorter than TK interface details records")
                            Valid = False
                            Exit For
                        End If
                        ' Values are trimmed, so space-padded fields are checked and parsed
                        ' without their padding.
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
                                    ' PropertyCode switches to the property of the TK number's
                                    ' employee for the rest of this line. The next line starts
                                    ' again from the caller's property.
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
                                ' InDevice is set even when the check fails. Valid then stops the
                                ' line, so that value is never used.
                                InDevice = Value
                            Case "DeviceOut"
                                Valid = ValidateDeviceByDeviceNumber(ClusterCode, PropertyCode, Value, TKSummaryList, ln)
                                OutDevice = Value
                            Case "RecordType"
                                Valid = ValidateRecordType(ClusterCode, PropertyCode, Value, TKSummaryList, ln, TKInterfacesLeaves, InRecordCode, OutRecordCode)
                                RecordType = Value
                        End Select
                        ' The first failing field stops the layout loop. Valid = False then skips
                        ' ProcessTKRecord for the line.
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


        ' ValidateEmployeeByEmployeeNumber: as in the Bayan line (008_Raldano/src/Bayan/Business/TK/TK.InterfaceValidation.vb).
    ''' <summary>
    ''' Returns False after writing an "Invalid" summary entry when the number is empty or has no
    ''' usable profile.
    ''' </summary>
    Private Function ValidateEmployeeByEmployeeNumber(ByVal ClusterCode As String, _
        ByVal PropertyCode As String, _
        ByVal EmployeeNumber As String, _
        ByVal TKSummaryList As List(Of TKSummary), _
        ByVal TKRecordString As String) As Boolean

        Log.WriteEntry("Start", EventLogEntryType.Information)

        If String.IsNullOrEmpty(EmployeeNumber) Then
            Log.WriteEntry("Inavlid Record, No Employee Number in the record.", EventLogEntryType.Information)
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "No Employee Number in the record.", "", "")
            Return False
        End If

        ' The employee is looked up in the given property, unlike in the TK number check. An
        ' employee whose TKNumber is Nothing or empty also fails, so a passing number always
        ' yields a TK number for the reader.
        Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        If Employee Is Nothing OrElse Employee.TKNumber Is Nothing OrElse Employee.TKNumber = "" Then
            Log.WriteEntry("Inavlid Record, " & "Employee Number :" & EmployeeNumber & " has no profile", EventLogEntryType.Information)
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Employee Number :" & EmployeeNumber & " has no profile", "", "")
            Return False
        End If

        Log.WriteEntry("End, Valid Employee Number", EventLogEntryType.Information)
        Return True
    End Function


    End Class

End Namespace
