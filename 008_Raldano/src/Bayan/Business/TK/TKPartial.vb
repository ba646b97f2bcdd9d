' Helpers for the timekeeping class. They close an open attendance record against a new punch,
' collect summary entries, conditionally write error-log rows, and open OleDb or SQL Server
' connections. CloseRecord changes the target record in place, and for an IN punch it also adds
' that punch to the caller's list. The two connect helpers reuse a connection object owned by the
' caller, closing it first if it is open. They report any failure as False instead of throwing.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Business.ST
Imports System.Data.Entity

Imports System.Data.SqlClient
Imports System.Data.OleDb

Namespace Bayan.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

#Region "Declaration"
        Dim DB As Persistence.DBContext.MonthlyPayrollPrst
#End Region

#Region "Helper"
        ''' <summary>
        ''' FirstDate and LastDate are ordered so the span between the stored record and the new
        ''' punch is measured forward whichever punch came first. The record is then closed
        ''' according to whether the punch is IN, OUT or a leave.
        ''' </summary>
        Private Sub CloseRecord(ClusterCode As String, PropertyCode As String, TK As TKRecords, TargetRecord As TKRecords, InRecordCode As String, OutRecordCode As String, TKRecordsList As List(Of TKRecords), IsLeave As Boolean)
            Dim FirstDate As Date = TargetRecord.StartDate
            Dim LastDate As Date = TK.StartDate
            If TK.StartDate < TargetRecord.StartDate Then
                FirstDate = TK.StartDate
                LastDate = TargetRecord.StartDate
            End If
            ' The maximum-hours setup value is rounded to an Integer by CInt. A value of 0 turns
            ' the hour cap off in the checks below.
            Dim LogicalHours As Integer = CInt(GetST.GetScouterSetup(ClusterCode, PropertyCode).TKMaximumHours)
            Dim DiffTime As TimeSpan = (LastDate - FirstDate)
            Dim Hours As Double = DiffTime.TotalHours
            If Not IsLeave Then
                If TK.RecordType = InRecordCode Then
                    'In record: update last attendance record and insert in record //close last OUT record.
                    '1. Add extra [IN] as new attendance record
                    '2. Close last [OUT] as new attendance record
                    '3. Last OUT record has no corresponding [IN] ==== auto close current IN record
                    Log.WriteEntry("Auto Close last record and add new attendance record")
                    With TargetRecord
                        ' An empty device number is stored as Nothing rather than as an empty
                        ' string.
                        .EndDeviceNumber = IIf(TK.StartDeviceNumber = "", Nothing, TK.StartDeviceNumber)
                        .AutoClosed = True
                        ' For an IN punch the earlier record is closed with no end date and marked
                        ' AutoClosed. The new punch is then added to the list so it becomes a
                        ' record of its own.
                        .EndDate = Nothing
                        .Closed = True
                        ' ChangeType becomes "U" only when it is blank, so a marker that is
                        ' already set is kept.
                        .ChangeType = IIf(.ChangeType = "", "U", .ChangeType)
                    End With
                    TKRecordsList.Add(TK)
                ElseIf TK.RecordType = OutRecordCode Then
                    Log.WriteEntry("Close last record ... ")
                    With TargetRecord
                        .EndDeviceNumber = IIf(TK.StartDeviceNumber = "", Nothing, TK.StartDeviceNumber)
                        'Logic Check
                        .EndDate = IIf(Hours >= 0 AndAlso LogicalHours <> 0 AndAlso Hours >= LogicalHours, Nothing, TK.StartDate)
                        .Closed = True
                        .ChangeType = IIf(.ChangeType = "", "U", .ChangeType)
                    End With
                End If
            Else
                ' Leave records are always marked AutoClosed. They use the same hour cap whatever
                ' the record type.
                With TargetRecord
                    .EndDeviceNumber = IIf(TK.StartDeviceNumber = "", Nothing, TK.StartDeviceNumber)
                    .EndDate = IIf(Hours >= 0 AndAlso LogicalHours <> 0 AndAlso Hours >= LogicalHours, Nothing, TK.StartDate)
                    .Closed = True
                    .AutoClosed = True
                    .ChangeType = IIf(.ChangeType = "", "U", .ChangeType)
                End With
            End If
        End Sub
        ''' <summary>
        ''' Builds one summary entry from the given strings and appends it to the caller's list.
        ''' </summary>
        Private Sub AppendToSummaryLog(TKSummaryList As List(Of TKSummary), TKRecordString As String, Status As String, Notes As String, Optional RecordType As String = "", Optional DateString As String = "")
            Dim TKSummary As New TKSummary
            With TKSummary
                .TKRecordString = TKRecordString
                .Status = Status
                .Notes = Notes
                .RecType = RecordType
            End With
            TKSummaryList.Add(TKSummary)
        End Sub
        Private Sub AppendToErrorLog(ClusterCode As String, PropertyCode As String, TKNumber As String, EmployeeNumber As String, DeviceNumber As String, ErrorCode As Constants.TKErrors, Notes As String)
            Dim MyDeviceNumber As Object
            ' The error row is written only when the attendance setup flag is True. Otherwise the
            ' call records nothing.
            Dim DisableUserLogonTKInterface As Boolean = GetST().GetAttendanceSetup(ClusterCode, PropertyCode).DisableUserLogInTimekeepingInterface
            If DeviceNumber = "" Then
                MyDeviceNumber = Nothing
            Else
                ' CInt throws if the device number is not numeric.
                MyDeviceNumber = CInt(DeviceNumber)
            End If
            If DisableUserLogonTKInterface = True Then
                InsertTKErrorLog(ClusterCode, PropertyCode, Now, TKNumber, EmployeeNumber, MyDeviceNumber, ErrorCode, Notes, False)
            End If
        End Sub
        Private Function AccessDBConnect(ByRef AccessDB As OleDbConnection, AccessDatabasePath As String, pmPassword As String) As Boolean
            Dim ConnectionString As String
            Try
                ' Uses the Jet 4.0 provider. Persist Security Info is True only when a password is
                ' supplied.
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AccessDatabasePath & ";" & "Persist Security Info=" & IIf(pmPassword <> "", "True", "False") & ";" & "Jet OLEDB:Database Password=" & pmPassword
                ' An open connection is closed first so that its connection string can be
                ' replaced.
                If AccessDB.State = ConnectionState.Open Then AccessDB.Close()
                AccessDB.ConnectionString = ConnectionString
                AccessDB.Open()
                AccessDBConnect = True
            Catch ex As Exception
                ' Any exception, such as a bad path or password, is swallowed and shows up only as
                ' False.
                AccessDBConnect = False
            End Try
        End Function
        Private Function ConnectToSQLDatabase(ByRef DB As SqlConnection, ServerName As String, DatabaseName As String,
            LoginName As String, LoginPassword As String) As Boolean
            Dim ConnectionString As String
            Try
                ' Connection pooling is turned off and the connect timeout is 30 seconds.
                ConnectionString = "User ID=" & LoginName & ";Password=" & LoginPassword & ";Data Source=" & ServerName & ";Initial Catalog=" & DatabaseName & ";Persist Security Info=True;;Pooling =false;Connect Timeout=30"
                If DB.State = ConnectionState.Open Then DB.Close()
                DB.ConnectionString = ConnectionString
                DB.Open()
                ConnectToSQLDatabase = True
            Catch ex As Exception
                ' Login, network and catalog errors are all reported as False.
                ConnectToSQLDatabase = False
            End Try
        End Function
#End Region


    End Class

End Namespace
