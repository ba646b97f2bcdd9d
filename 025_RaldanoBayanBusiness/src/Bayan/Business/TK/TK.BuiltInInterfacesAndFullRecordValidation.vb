' The Bayan TK's own helpers that its other Bayan files call, following the Daltedex TK's
' helpers of the same names in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports EntityFramework.Extensions
Imports System.Linq.Expressions
Imports Raldano.Bayan.Entities.Extensions
Imports System.Transactions
Imports System.IO
Imports System.Net.Mime.MediaTypeNames
Imports System.Data.OleDb
Imports System.Web.UI.WebControls

Namespace Bayan.Business.TK

    Partial Public Class TK

    ''' <summary>
    ''' Each built-in interface is processed inside its own Try. An exception in one device is
    ''' logged, and the loop moves on to the next interface.
    ''' </summary>
    Private Sub HandleBuildInInterfaces(ClusterCode As String, PropertyCode As String, TKInterfaces As List(Of TKInterface), _
                                        TKRecordsList As List(Of TKRecords), TKSummaryList As List(Of TKSummary))
        ' Only interfaces flagged UserBuidIn reach the handlers; the others are left to the
        ' caller's other paths, and the list passed in is not changed.
        Dim UserBuildInInterfaces As List(Of TKInterface)
        UserBuildInInterfaces = TKInterfaces.Where(Function(p) p.UserBuidIn = True).ToList
        Log.WriteEntry("Get User Build-In TKInterfaces, Count: " & UserBuildInInterfaces.Count)
        ' Interface is a Visual Basic keyword, so the loop variable is bracketed; a fault in one
        ' interface is caught below and the loop still reaches the rest.
        For Each [Interface] As TKInterface In UserBuildInInterfaces
            Try
                ' As written, the skip branch is taken just when the interface is not a SQL
                ' interface and has no file path, because the bracketed clause then holds through
                ' its first term; a SQL interface goes on to its handler even if its server,
                ' database or login fields are blank.
                If [Interface].SQLInterface = False AndAlso String.IsNullOrEmpty([Interface].FilePath) AndAlso _
                    ([Interface].SQLInterface = False OrElse String.IsNullOrEmpty([Interface].SQLServerName) OrElse _
                    String.IsNullOrEmpty([Interface].SQLDatabaseName) OrElse _
                    String.IsNullOrEmpty([Interface].SQLServerLoginName) OrElse _
                    String.IsNullOrEmpty([Interface].SQLServerLoginPassword)) Then
                    Log.WriteEntry("No TK Interface File Path or valid DB info")
                Else
                    ' The system code picks the reader; each handler appends parsed records to
                    ' TKRecordsList and writes per-record outcomes to TKSummaryList, both shared
                    ' across all interfaces of this run.
                    Select Case [Interface].SystemCode
                        Case "UNS"
                            ' A False result jumps to label 1, just before Catch, which ends this
                            ' interface's work; the loop then moves on to the next interface, as
                            ' it does after a True result.
                            If HandleUNSInterfaceRecords(ClusterCode, PropertyCode, [Interface], TKSummaryList, TKRecordsList) = False Then
                                GoTo 1
                            End If
                        Case "MFG"
                            If HandleMFGInterfaceRecords(ClusterCode, PropertyCode, [Interface], TKSummaryList, TKRecordsList) = False Then
                                GoTo 1
                            End If
                        Case "SHZ"
                            If HandleShazaInterfaceRecords(ClusterCode, PropertyCode, [Interface], TKSummaryList, TKRecordsList) = False Then
                                GoTo 1
                            End If
                        Case "ACT"
                            If HandleActatekInterfaceRecords(ClusterCode, PropertyCode, [Interface], TKSummaryList, TKRecordsList) = False Then
                                GoTo 1
                            End If
                        Case "TAP"
                            If HandleTapsCommInterfaceRecords(ClusterCode, PropertyCode, [Interface], TKSummaryList, TKRecordsList) = False Then
                                GoTo 1
                            End If
                        Case "NTG"
                            ' For NTG the interface setting decides whether in/out direction is
                            ' taken from what the device reports or worked out by the other NTG
                            ' handler.
                            If [Interface].TakeDirectionFromDevice = True Then
                                If HandleNGAInterfaceRecordsUsingDeviceDirection(ClusterCode, PropertyCode, [Interface], TKSummaryList, TKRecordsList) = False Then
                                    GoTo 1
                                End If
                            Else
                                If HandleNGAInterfaceRecords(ClusterCode, PropertyCode, [Interface], TKSummaryList, TKRecordsList) = False Then
                                    GoTo 1
                                End If
                            End If

                        Case "TRD"
                            If HandleTRDInterfaceRecords(ClusterCode, PropertyCode, [Interface], TKSummaryList, TKRecordsList) = False Then
                                GoTo 1
                            End If

                        Case "FRG"
                            If HandleFRGInterfaceRecords(ClusterCode, PropertyCode, [Interface], TKSummaryList, TKRecordsList) = False Then
                                GoTo 1
                            End If

                        ' An unknown system code is passed over without a log entry, so such an
                        ' interface adds nothing to the summary.
                        Case Else
                    End Select
                End If
1:
            Catch ex As Exception
                ' Only the message is logged; records the failing handler already appended to the
                ' shared lists stay there.
                Log.WriteEntry("Error: " & ex.Message)
            End Try

        Next
    End Sub
    ''' <summary>
    ''' Validates a record that already carries both start and end, in a fixed order: duplicate
    ''' check, optional next-day shift lookup, overlap with the employee's last attendance record,
    ''' then start/end order; the first failure writes its own summary entry and returns False.
    ''' </summary>
    Private Function ValidateAttendaceFullRecords(ClusterCode As String, PropertyCode As String, TKRecordsList As List(Of TKRecords), _
                                        TK As TKRecords, DefaultDateOutToDateIn As Boolean, EmployeeNumber As String, TKSummaryList As List(Of TKSummary), _
                                        TKRecordString As String) As Boolean
        Log.WriteEntry("Start")
        ' The setup is read from the settings service for this cluster and property; the value is
        ' only logged here.
        Dim DoubleSwipeIntervalVal As Integer = GetST().GetScouterSetup(ClusterCode, PropertyCode).DoubleSwipeInterval
        Log.WriteEntry("Get Double Swipe Interval, value = " & DoubleSwipeIntervalVal)
        Dim IsNextDay As Boolean
        Dim DateOut As Date
        Dim _MaximumCheckInHoursVal As Integer = GetST().GetScouterSetup(ClusterCode, PropertyCode).TKMaximumHours
        Log.WriteEntry("Get TKMaximum Hours, Value = " & _MaximumCheckInHoursVal)
        IsNextDay = False

        ' CheckIfDuplicateRecord has already written the "Exists" summary entry, so no further
        ' entry is added on this path.
        If CheckIfDuplicateRecord(TKRecordsList, TK, TKSummaryList, TKRecordString, "A") = False Then
            Return False
        End If
        ' IsNextDay stays False unless the interface defaults date out to date in, so otherwise an
        ' end earlier than its start is always rejected below.
        If DefaultDateOutToDateIn = True Then
            'Check IF next Day shift that has out recorded at next day
            IsNextDay = IsNextDayShift(ClusterCode, PropertyCode, EmployeeNumber, TK.StartDate)
            Log.WriteEntry("The Default Date Out To Date In = true, so get Is Next Day Shift, value = " & IsNextDay)
        End If

        ' Date.MinValue means no earlier attendance record was found. The record passes when that
        ' end is at or before the new start; for example a stored end of 17:00 and a new start of
        ' 16:30 rejects the record.
        DateOut = GetEndDateOfLastRecord(ClusterCode, PropertyCode, EmployeeNumber, "A", TK.StartDate)
        If Not (DateOut = Date.MinValue OrElse DateOut <= TK.StartDate) Then
            Log.WriteEntry("Invalid Record, Out-record Date is less than Exists in-record date, record discarded.")
            AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", _
                               "Out-record Date is less than Exists in-record date, record discarded.", "", "")
            Return False
        End If
        Dim _DateIn As Date = TK.StartDate
        Dim _DateOut As Date = TK.EndDate
        ' When the end is earlier than the start on a next-day shift, the end is moved one day
        ' forward: start 22:00 on the 1st with end 06:00 on the 1st becomes end 06:00 on the 2nd.
        ' The change is made on the caller's TK object itself.
        If TK.EndDate < TK.StartDate Then
            If IsNextDay = False Then
                Log.WriteEntry("Invalid Record, Out Record date Less Than In Record date")
                ' Besides the summary line, this case also goes to the persistent error log with
                ' the TK, employee and device numbers.
                AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, _
                                 Constants.TKErrors.OutRecordLessThanInRecord, "Out Record date Less Than In Record date, RecordDiscarded")
                AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", _
                               "Out Record date Less Than In Record date", "", "")
                Return False
            Else
                TK.EndDate = _DateOut.AddDays(1)
            End If
        End If
        ' Reaching here means the record was accepted; the summary line carries its record type.
        AppendToSummaryLog(TKSummaryList, TKRecordString, "Imported", "", TK.RecordType, "")

        Return True

    End Function
    ''' <summary>
    ''' Accepts a record type that equals the interface's in or out code, or the OT in or OT out
    ''' code of any of its leaves; everything else is logged as invalid.
    ''' </summary>
    Private Function ValidateRecordType(ClusterCode As String, PropertyCode As String, RecordType As String, _
                                         TKSummaryList As List(Of TKSummary), TKRecordString As String, _
                           TKInterfacesLeaves As List(Of TKInterfaceLeaf), InRecordCode As String, OutRecordCode As String) As Boolean
        Log.WriteEntry("Start")
        ' Null and empty are both rejected before any comparison is made.
        If String.IsNullOrEmpty(RecordType) Then
            Log.WriteEntry("Inavlid Record, No Record Type in the Record.")
            AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", _
                               "No Record Type in the Record.", "", "")
            Return False
        End If

        ' Each leaf can add an OT in and an OT out code, so the set of accepted types grows with
        ' the interface's leaves.
        Dim OTTK As TKInterfaceLeaf = TKInterfacesLeaves.Where(Function(p) p.OTInRecord = RecordType).FirstOrDefault
        Dim OTOUTTK As TKInterfaceLeaf = TKInterfacesLeaves.Where(Function(p) p.OTOutRecord = RecordType).FirstOrDefault
        If Not (OTTK IsNot Nothing OrElse OTOUTTK IsNot Nothing OrElse RecordType = InRecordCode OrElse RecordType = OutRecordCode) Then
            Log.WriteEntry("Inavlid Record, Invalid Record Type.")
            AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", _
                               "Invalid Record Type.", "", "")
            Return False
        End If
        Log.WriteEntry("End, Valid Record Type")
        Return True

    End Function

    ''' <summary>
    ''' A record is a duplicate if it matches one already collected in this run, using the TKRecords
    ''' equality operator, or if a stored record of the same employee starts or ends at its start
    ''' time; either way an "Exists" summary entry is written and False is returned.
    ''' </summary>
    Private Function CheckIfDuplicateRecord(TKRecordsList As List(Of TKRecords), TK As TKRecords, TKSummaryList As List(Of TKSummary), _
                                            TKRecordString As String, TransTypeCode As String) As Boolean
        Dim AttendanceTKPrst As Persistence.DBContext.TKRecordPrst
        Dim FoundRecord As TKRecords
        FoundRecord = TKRecordsList.Where(Function(p) p = TK).FirstOrDefault
        If FoundRecord IsNot Nothing Then
            Log.WriteEntry("The TK Record is already exists!")
            AppendToSummaryLog(TKSummaryList, TKRecordString, "Exists", _
                               "Duplicate record", "", "")
            Return False
        End If
        AttendanceTKPrst = New Persistence.DBContext.TKRecordPrst(DataContext)
        ' Stored records are looked up by the record's own cluster and property rather than those
        ' of the caller.
        Dim _Records As IQueryable(Of TKRecord) = GetTKRecords(TK.ClusterCode, TK.PropertyCode)
        ' The filter runs in the store. A stored record from 08:00 to 17:00 makes a new record
        ' starting at 08:00 or at 17:00 a duplicate, while one starting at 17:01 is not.
        Dim _QueryList As List(Of TKRecord) = _Records.Where(Function(record) (record.StartDate = TK.StartDate Or _
                                                                               record.EndDate = TK.StartDate) AndAlso _
                                                                              record.EmployeeNumber = TK.EmployeeNumber).ToList
        If _QueryList.Count > 0 Then
            Log.WriteEntry("The TK Record is already exists!")
            AppendToSummaryLog(TKSummaryList, TKRecordString, "Exists", _
                               "Duplicate record", "", "")
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Reads punches from an Access database over OleDb and feeds each row to ProcessBuildInRecord;
    ''' False only when the connection cannot be opened.
    ''' </summary>
    Private Function HandleUNSInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As TKInterface, _
                                               TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
        Log.WriteEntry("Start")
        Dim InRecordCode As String = TheInterface.InRecordCode
        Dim OutRecordCode As String = TheInterface.OutRecordCode
        Dim cn As OleDbConnection
        cn = New OleDbConnection

        ' AccessDBConnect opens cn with the interface's file path and password; the Finally below
        ' closes it on every path after a successful open.
        If AccessDBConnect(cn, TheInterface.FilePath, TheInterface.FilePassword) Then
            Log.WriteEntry("Connect to : " & TheInterface.FilePath & " Successfully")
            Dim cmd As New OleDbCommand
            Dim rd As OleDbDataReader = Nothing
            ' CInt on the in and out codes throws when either code is not numeric; that escapes
            ' this method after the Finally runs and is logged by the caller's Catch.
            Try
            ' Add SQL Script to select data from the Table.
            cmd.CommandText = "SELECT  C_Date, C_Time, L_TID, L_UID, L_Mode FROM tEnter WHERE L_UID > 0 and ( L_Mode = " _
                              & CInt(InRecordCode) & " or L_Mode = " & CInt(OutRecordCode) & " )"

            cmd.Connection = cn
            rd = cmd.ExecuteReader
            Log.WriteEntry("Read From tEnter Table")

            While rd.Read = True
                Try
                    ' Date and time columns are joined with a space to fit the format "yyyyMMdd
                    ' HHmmss". The user id is left-padded to six digits and cut to its last six,
                    ' so 123 becomes "000123" and 1234567 becomes "234567".
                    If ProcessBuildInRecord(ClusterCode, PropertyCode, rd("C_Date") & " " & rd("C_Time"), _
                                                    "yyyyMMdd HHmmss", Right(rd("L_UID").ToString.PadLeft(6, "0"c), 6), rd("L_TID"), rd("L_Mode"), _
                                                    InRecordCode, OutRecordCode, TKRecordsList, TKSummaryList) = False Then
                        Continue While
                    End If
                Catch ex As Exception
                    Log.WriteEntry("Error: " & ex.Message)
                End Try
            End While
            Log.WriteEntry("End")
            Finally
                If rd IsNot Nothing Then rd.Close()
                cn.Close()
            End Try
            ' True is returned once the reader finishes, even if some rows failed; those failures
            ' show only in the log and summary.
            Return True
        Else
            Log.WriteEntry("Failed To connect to : " & TheInterface.FilePath)
            Return False
        End If

    End Function

    End Class

End Namespace
