' These readers pull clock-in and clock-out punches from several external time-attendance
' databases and hand each row to ProcessBuildInRecord, which receives the caller's TKRecordsList
' and TKSummaryList. Each reader takes connection details and in/out codes from the TKInterface,
' opens an OleDb (Access) or SqlClient connection, and selects only rows whose event code or
' reader matches the in or out side. Each row becomes a date value with its parse format, a
' six-character employee number, an optional device and a direction code. Errors on a single row
' are logged and skipped, and the connection is closed in a Finally block.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.TK

Namespace Bayan.Business.TK
Partial Public Class TK
    Inherits BusinessManagerBase
    Implements ITK

    ''' <summary>
    ''' Reads the tEnter table either from an Access file or from SQL Server, chosen by
    ''' TheInterface.SQLInterface. Both branches map the same columns in the same way. Returns False
    ''' only when the connection cannot be opened; an exception from running the query itself is not
    ''' caught here and reaches the caller.
    ''' </summary>
    Private Function HandleMFGInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As Entities.TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
        Log.WriteEntry("Start")
        Dim TheIn As String = TheInterface.InRecordCode
        Dim TheOut As String = TheInterface.OutRecordCode

        ' Both connection objects are created up front so that each branch can use its own; only
        ' one of them is ever opened.
        Dim accessConnection As New OleDbConnection
        Dim sqlServerConnection As New SqlClient.SqlConnection
        If Not TheInterface.SQLInterface Then


            ' If AccessDBConnect fails, the method returns before any query runs, so the Finally
            ' block that closes the connection is never entered.
            Dim result As Boolean = AccessDBConnect(accessConnection, TheInterface.FilePath, TheInterface.FilePassword)

            If result = False Then
                Log.WriteEntry("Failed To connect to : " & TheInterface.FilePath)
                Return False
            End If

            Log.WriteEntry("Connect to : " & TheInterface.FilePath & " Successfully")

            Try
            Dim Access_Command As New OleDbCommand
            ' CInt makes a non-numeric InRecordCode or OutRecordCode throw here, before the reader
            ' opens. The Access query compares e_mode with quoted literals, while the SQL Server
            ' query compares it with bare numbers. For example, In "1" and Out "2" give e_mode =
            ' '1' or e_mode = '2' here.
            Access_Command.CommandText = "SELECT e_date, e_time , g_id , e_id, e_mode from tEnter WHERE e_mode = '" & CInt(TheIn) & "' or e_mode = '" & CInt(TheOut) & "'"
            Access_Command.Connection = accessConnection
            Dim reader As OleDbDataReader = Access_Command.ExecuteReader
            Log.WriteEntry("Read From tEnter Table")

            While reader.Read
                Try
                    ' The stored date and time are joined with a space and parsed as "yyyyMMdd
                    ' HHmmss", so both columns must hold plain digit strings. The employee id is
                    ' padded and then cut to its last six characters: 42 becomes "000042", and
                    ' 1234567 becomes "234567".
                    If ProcessBuildInRecord(ClusterCode, PropertyCode, reader("e_date") & " " & reader("e_time"), "yyyyMMdd HHmmss", Right(reader("e_id").ToString.PadLeft(6, "0"), 6), reader("g_id"), reader("e_Mode"), TheIn, TheOut, TKRecordsList, TKSummaryList) = False Then

                    End If
                Catch ex As Exception
                    ' A failure on one row is only logged, so the remaining rows are still
                    ' processed.
                    Log.WriteEntry("Error: " & ex.Message)

                End Try

            End While
            Finally
            accessConnection.Close()
            End Try
            Return True

        Else

            ' The SQL Server branch fails early in the same way when ConnectToSQLDatabase returns
            ' False.
            Dim result As Boolean = ConnectToSQLDatabase(sqlServerConnection, TheInterface.SQLServerName, TheInterface.SQLDatabaseName, TheInterface.SQLServerLoginName, TheInterface.SQLServerLoginPassword)

            If result = False Then
                Log.WriteEntry("Failed To connect to : " & TheInterface.SQLDatabaseName)
                Return False
            End If

            Log.WriteEntry("Connect to Sql Server : " & TheInterface.SQLServerName & " Successfully")

            Try
            Dim sql_Command As New SqlCommand
            ' Unlike the Access query, the codes are compared as numbers here, for example e_mode
            ' = 1 or e_mode = 2.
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


    ''' <summary>
    ''' Direction is decided by which physical reader logged the badge, not by an event code. The
    ''' interface's InRecordCode and OutRecordCode are read but take no part in the query or the
    ''' mapping.
    ''' </summary>
    Private Function HandleLannevanInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As Entities.TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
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
        Dim West As String


        ' The "E" device number is the entry reader and the "X" device number is the exit reader
        ' for the cluster. If either lookup gives Nothing, the method returns False; because that
        ' Return sits inside the Try, the Finally block still closes the connection.
        West = GetDeviceNumber(ClusterCode, "E")
        If West Is Nothing Then
            Return False
        End If
        Dim East As String = GetDeviceNumber(ClusterCode, "X")

        If East Is Nothing Then
            Return False
        End If
        ' The cast yields a DateTime (TheActualDate), which is why an empty format string is
        ' passed on at the call below.
        sql_Command.CommandText = "SELECT   ReaderNumber, HostDate, EmployeeNumber, CAST(HostDate - 2 AS DateTime) AS TheActualDate FROM BadgeHistoryTable WHERE (ReaderNumber = @West) OR (ReaderNumber = @East)"
        sql_Command.Parameters.AddWithValue("@West", West)
        sql_Command.Parameters.AddWithValue("@East", East)

        sql_Command.Connection = sqlServerConnection
        Dim reader As SqlDataReader = sql_Command.ExecuteReader
        Log.WriteEntry("Read From BadgeHistoryTable Table")

        While reader.Read
            Try

                ' A row from the West reader becomes "I" and every other row becomes "O". The
                ' literal "I" and "O" are also passed as the in and out codes, so the direction
                ' always matches one of them.
                If ProcessBuildInRecord(ClusterCode, PropertyCode, reader("TheActualDate"), "", Right(reader("EmployeeNumber").ToString.PadLeft(6, "0"), 6), reader("ReaderNumber"), If(reader("ReaderNumber") = West, "I", "O"), "I", "O", TKRecordsList, TKSummaryList) = False Then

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


    ''' <summary>
    ''' Reads Actatek punches from SQL Server and filters on eventID against the interface's in and
    ''' out codes.
    ''' </summary>
    Private Function HandleActatekInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As Entities.TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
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
        ' Trimming eventID on the SQL side lets codes stored with padding spaces still match TheIn
        ' and TheOut.
        sql_Command.CommandText = "SELECT userID, timeentry, eventID, terminalSN FROM ActatekLogs_Kw WHERE RTRIM(LTRIM(eventID)) IN (@InCode, @OutCode) "
        ' A missing code is sent as an empty string rather than Nothing, so the parameter always
        ' carries a value; it then matches only blank event IDs.
        sql_Command.Parameters.AddWithValue("@InCode", If(TheIn, ""))
        sql_Command.Parameters.AddWithValue("@OutCode", If(TheOut, ""))
        sql_Command.Connection = sqlServerConnection
        Dim reader As SqlDataReader = sql_Command.ExecuteReader
        Log.WriteEntry("Read From ActatekLogs_Kw Table")

        While reader.Read

            Try

                ' timeentry is passed as it is with an empty format, and no device is passed. The
                ' eventID is trimmed again so it compares equal to TheIn or TheOut.
                If ProcessBuildInRecord(ClusterCode, PropertyCode, reader("timeentry"), "", Right(reader("userID").ToString.PadLeft(6, "0"), 6), Nothing, reader("eventID").ToString.Trim, TheIn, TheOut, TKRecordsList, TKSummaryList) = False Then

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


    ''' <summary>
    ''' Reads TapsComm punches from tbl_RACData, where the date and time are held as separate values
    ''' that are rebuilt into one string.
    ''' </summary>
    Private Function HandleTapsCommInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As Entities.TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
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
        ' Id_InOut is compared here without trimming, so a padded value in the table does not
        ' match the given code even though the value passed on below is trimmed.
        sql_Command.CommandText = "SELECT Id_Card, Id_date, Id_Time, Id_InOut FROM tbl_RACData WHERE Id_InOut IN (@InCode , @OutCode)"
        sql_Command.Parameters.AddWithValue("@InCode", If(TheIn, ""))
        sql_Command.Parameters.AddWithValue("@OutCode", If(TheOut, ""))
        sql_Command.Connection = sqlServerConnection
        Dim reader As SqlDataReader = sql_Command.ExecuteReader
        Log.WriteEntry("Read From tbl_RACData Table")

        While reader.Read
            Try

                ' The first six characters of each value are joined and parsed as "yyMMdd HHmmss".
                ' A date or time shorter than six characters makes Substring throw, and that row
                ' is logged and skipped by the catch below.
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


    ''' <summary>
    ''' Reads TRD punches from Time_Logs, trimming trxtype on both the SQL side and the .NET side.
    ''' trxdatetime is passed directly with an empty format.
    ''' </summary>
    Private Function HandleTRDInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As Entities.TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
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
        ' The same trim-then-IN filter as the Actatek reader, so padded trxtype values still match
        ' the configured codes.
        sql_Command.CommandText = "SELECT EmpCode, trxdatetime, trxtype, machineid FROM Time_Logs WHERE RTRIM(LTRIM(trxtype)) IN (@InCode , @OutCode) "
        sql_Command.Parameters.AddWithValue("@InCode", If(TheIn, ""))
        sql_Command.Parameters.AddWithValue("@OutCode", If(TheOut, ""))
        sql_Command.Connection = sqlServerConnection
        Dim reader As SqlDataReader = sql_Command.ExecuteReader
        Log.WriteEntry("Read From Time_Logs Table")

        While reader.Read

            Try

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


    ''' <summary>
    ''' Reads punches from CHECKINOUT and takes the employee number from the joined USERINFO table
    ''' instead of from USERID.
    ''' </summary>
    Private Function HandleFRGInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As Entities.TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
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
        ' DBNull, whose ToString is empty, so after padding they arrive as employee "000000".
        sql_Command.CommandText = "SELECT u.BADGENUMBER, c.USERID, c.CHECKTIME, c.CHECKTYPE FROM CHECKINOUT AS c LEFT OUTER JOIN USERINFO AS u ON c.USERID = u.USERID WHERE c.CHECKTYPE IN (@InCode , @OutCode) "
        sql_Command.Parameters.AddWithValue("@InCode", If(TheIn, ""))
        sql_Command.Parameters.AddWithValue("@OutCode", If(TheOut, ""))
        sql_Command.Connection = sqlServerConnection
        Dim reader As SqlDataReader = sql_Command.ExecuteReader
        Log.WriteEntry("Read From CHECKINOUT Table")

        While reader.Read

            Try

                ' CHECKTIME is passed through with an empty format, and CHECKTYPE is trimmed so it
                ' can be compared with TheIn and TheOut.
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
End Class
End Namespace
