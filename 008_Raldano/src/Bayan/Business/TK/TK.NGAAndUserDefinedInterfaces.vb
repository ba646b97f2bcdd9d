' Brings time-keeping punches into the shared TKRecords and TKSummary lists from two kinds of
' source. One source is the NGAC_AUTHLOG table on a SQL Server named by the interface. Each of its
' rows goes to ProcessBuildInRecord with an in/out direction taken either from the terminal or
' from the FunctionKey column. The other source is the files of user-defined interfaces. Each of
' these is sent to a fixed-size or a delimited parser, and each delimited line is validated field
' by field before ProcessTKRecord gets it. Every handler only appends to the lists the caller
' passes in, so results from several interfaces build up in the same lists.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.ST
Imports System.Data.SqlClient
Imports Raldano.Bayan.Entities.Extensions


Namespace Bayan.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

        ''' <summary>
        ''' Reads every auth-log row whose TerminalID is one of the cluster's in/out devices. The
        ''' direction comes from the terminal: a terminal in the cluster's in-device list counts as
        ''' "I" and any other listed terminal counts as "O". It returns False when the connection
        ''' fails or when no in/out devices exist, and True after all rows are read, even if single
        ''' rows failed.
        ''' </summary>
        Private Function HandleNGAInterfaceRecordsUsingDeviceDirection(ClusterCode As String, PropertyCode As String, TheInterface As TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean

            Log.WriteEntry("Start", System.Diagnostics.SourceLevels.Critical)

            ' The connection is opened by ConnectToSQLDatabase using the interface's server,
            ' database and login; on failure nothing has been opened, so the method returns before
            ' the Try block.
            Dim TheConnection As New SqlConnection
            If Not ConnectToSQLDatabase(TheConnection, TheInterface.SQLServerName, TheInterface.SQLDatabaseName, TheInterface.SQLServerLoginName, TheInterface.SQLServerLoginPassword) Then
                Log.WriteEntry("Failed To connect to : " & TheInterface.SQLServerName, System.Diagnostics.SourceLevels.Critical)
                Return False
            End If
            Log.WriteEntry("Connect to Sql Server : " & TheInterface.SQLServerName & " Successfully", System.Diagnostics.SourceLevels.Critical)

            ' Declared outside the Try so the Finally block can close the reader whatever point
            ' execution reached.
            Dim AuthlogReader As SqlDataReader = Nothing
            Try
            Dim InOutDevices As List(Of TKDevice) = GetInOutDevices(ClusterCode)

            ' Device numbers become trimmed-free strings here so they can be compared with the
            ' TerminalID text read from each row.
            Dim DevicesIn As List(Of String) = GetInDevices(ClusterCode).Select(Function(x) CStr(x.DeviceNumber)).ToList
            Dim DevicesOut As List(Of String) = GetOutDevices(ClusterCode).Select(Function(x) CStr(x.DeviceNumber)).ToList

            ' Without an in/out device list, or with an empty one, there are no terminals to
            ' filter on, so nothing is read.
            If InOutDevices Is Nothing OrElse InOutDevices.Count = 0 Then
                ' This return is inside the Try, so the Finally block still closes the connection.
                Return False
            End If
            ' Converting each device number with CInt means the IN list holds only integers;
            ' devices 3 and 17 give "3,17", so the query ends in "IN( 3,17)".
            Dim DevicesList As String = String.Join(",", InOutDevices.Select(Function(x) CInt(x.DeviceNumber)).ToArray())
            Dim Command As New SqlCommand
            Command.CommandText = "SELECT TransactionTime, UserID, TerminalID, AuthType, AuthResult, FunctionKey FROM NGAC_AUTHLOG WHERE TerminalID IN( " & DevicesList & ")"
            Command.Connection = TheConnection
            ' The query runs on the connection opened above, and the reader stays open on it until
            ' the Finally block.
            AuthlogReader = Command.ExecuteReader
            Log.WriteEntry("Read From NGAC_AUTHLOG Table", System.Diagnostics.SourceLevels.Critical)
            While AuthlogReader.Read
                Try
                    ' The user ID is left-padded with zeros and cut to its last six characters, so
                    ' 42 becomes "000042" and 1234567 becomes "234567". The direction letter is
                    ' passed as the record type, with "I" and "O" as the in and out codes, so
                    ' ProcessBuildInRecord compares it the same way it compares FunctionKey in
                    ' HandleNGAInterfaceRecords.
                    If ProcessBuildInRecord(ClusterCode, PropertyCode, AuthlogReader("TransactionTime"), "", Right(AuthlogReader("userID").ToString.PadLeft(6, "0"c), 6), AuthlogReader("TerminalID").ToString.Trim, If(DevicesIn.Contains(AuthlogReader("TerminalID").ToString.Trim), "I", "O"), "I", "O", TKRecordsList, TKSummaryList) = False Then
                        Continue While
                    End If
                Catch ex As Exception
                    ' A failing row is only logged and reading goes on with the next row; the row
                    ' does not reach the summary list here.
                    Log.WriteEntry("Error: " & ex.Message, System.Diagnostics.SourceLevels.Critical)
                End Try
            End While
            Log.WriteEntry("End", System.Diagnostics.SourceLevels.Critical)

            Finally
                ' Closing the reader before the connection frees the connection for the Close that
                ' follows.
                If AuthlogReader IsNot Nothing Then AuthlogReader.Close()
                TheConnection.Close()
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Reads the auth-log rows whose trimmed FunctionKey equals the interface's in or out
        ''' record code, without filtering by terminal. The FunctionKey itself is passed on as the
        ''' record type. The return values mean the same as in the device-direction variant.
        ''' </summary>
        Private Function HandleNGAInterfaceRecords(ClusterCode As String, PropertyCode As String, TheInterface As TKInterface, TKSummaryList As List(Of TKSummary), TKRecordsList As List(Of TKRecords)) As Boolean
            Log.WriteEntry("Start", System.Diagnostics.SourceLevels.Critical)
            Dim InRecordCode As String = TheInterface.InRecordCode
            Dim OutRecordCode As String = TheInterface.OutRecordCode
            Dim TheConnection As New SqlConnection
            If Not ConnectToSQLDatabase(TheConnection, TheInterface.SQLServerName, TheInterface.SQLDatabaseName, TheInterface.SQLServerLoginName, TheInterface.SQLServerLoginPassword) Then
                Log.WriteEntry("Failed To connect to : " & TheInterface.SQLServerName, System.Diagnostics.SourceLevels.Critical)
                Return False
            End If
            Log.WriteEntry("Connect to Sql Server : " & TheInterface.SQLServerName & " Successfully", System.Diagnostics.SourceLevels.Critical)

            Dim AuthlogReader As SqlDataReader = Nothing
            Try
            Dim Command As New SqlCommand
            ' Both sides are trimmed in SQL, so keys stored with surrounding spaces still match
            ' the codes.
            Command.CommandText = "SELECT TransactionTime, UserID, TerminalID, AuthType, AuthResult, FunctionKey  " & _
                                  " FROM NGAC_AUTHLOG WHERE RTRIM(LTRIM(FunctionKey)) IN (@InRecordCode , @OutRecordCode) "
            ' A missing code is sent as an empty string, so each parameter always carries a string
            ' value; with both codes missing, only rows whose trimmed FunctionKey is empty are
            ' selected.
            Command.Parameters.AddWithValue("@InRecordCode", If(InRecordCode, ""))
            Command.Parameters.AddWithValue("@OutRecordCode", If(OutRecordCode, ""))
            Command.Connection = TheConnection
            AuthlogReader = Command.ExecuteReader
            Log.WriteEntry("Read From NGAC_AUTHLOG Table", System.Diagnostics.SourceLevels.Critical)
            While AuthlogReader.Read
                Try
                    ' No terminal is passed here, and the trimmed FunctionKey is checked against
                    ' the interface's own InRecordCode and OutRecordCode instead of fixed letters.
                    If ProcessBuildInRecord(ClusterCode, PropertyCode, AuthlogReader("TransactionTime"), "", Right(AuthlogReader("userID").ToString.PadLeft(6, "0"c), 6), Nothing, AuthlogReader("FunctionKey").ToString.Trim, InRecordCode, OutRecordCode, TKRecordsList, TKSummaryList) = False Then
                        Continue While
                    End If
                Catch ex As Exception
                    Log.WriteEntry("Error: " & ex.Message, System.Diagnostics.SourceLevels.Critical)
                End Try
            End While
            Log.WriteEntry("End", System.Diagnostics.SourceLevels.Critical)

            Finally
                If AuthlogReader IsNot Nothing Then AuthlogReader.Close()
                TheConnection.Close()
            End Try
            ' Reached only after the loop ends without an error escaping it; errors on single rows
            ' were caught inside the loop.
            Return True
        End Function

        ''' <summary>
        ''' Runs each interface not marked IsBuildIn through a file parser chosen by its settings.
        ''' An interface without a file path is skipped, and so is a variable-width interface
        ''' without a delimiter; both cases are only logged.
        ''' </summary>
        Private Sub HandleUserDefinedInterfaces(ClusterCode As String, PropertyCode As String, TKInterfaces As List(Of TKInterface), TKRecordsList As List(Of TKRecords), TKSummaryList As List(Of TKSummary))
            Dim InRecordCode, OutRecordCode As String
            Dim TKInterfacesLeaves As New List(Of TKInterfaceLeaf)
            ' Built-in interfaces are filtered out here, so this method never reaches the NGA
            ' database handlers.
            Dim UserTKInterfaces As List(Of TKInterface) = TKInterfaces.Where(Function(x) x.IsBuildIn = False).ToList
            Log.WriteEntry("Get User Defined TKInterfaces, Count: " & UserTKInterfaces.Count, System.Diagnostics.SourceLevels.Critical)
            For Each theInterface As TKInterface In UserTKInterfaces
                InRecordCode = theInterface.InRecordCode
                OutRecordCode = theInterface.OutRecordCode
                ' The leaves and details are copied per interface and handed to the parser, which
                ' uses the details as the field layout and passes the leaves on to record-type
                ' checks.
                TKInterfacesLeaves = theInterface.TKInterfaceLeaves.ToList
                Dim InterfaceDetails As List(Of TKInterfaceDetail) = theInterface.TKInterfaceDetails.ToList
                If Not String.IsNullOrEmpty(theInterface.FilePath) Then
                    Log.WriteEntry("For Interface ID " & theInterface.InterfaceID & "---> In Record Code = " & InRecordCode & ", Out Record Code = " & OutRecordCode & ", TKInterfacesLeaves Count = " & TKInterfacesLeaves.Count & ", InterfaceDetails count:" & InterfaceDetails.Count & ", File Path = " & theInterface.FilePath & ", Is Fixed Size = " & theInterface.FixedSize & ", Import Delimiter = " & theInterface.ImportDelimiter, System.Diagnostics.SourceLevels.Critical)
                    ' FixedSize takes precedence; the delimiter is not looked at for fixed-size
                    ' interfaces.
                    If theInterface.FixedSize Then
                        HandleFixedSizeInterface(TKRecordsList, ClusterCode, InterfaceDetails, theInterface.FullRecords, theInterface.FilePath, PropertyCode, InRecordCode, OutRecordCode, TKInterfacesLeaves, theInterface.DefaultDateOutToDateIn, TKSummaryList)
                    Else
                        ' Only the first character of the delimiter is used by the parser, so a
                        ' multi-character setting splits on its first character.
                        If Not String.IsNullOrEmpty(theInterface.ImportDelimiter) Then
                            HandleDelimiteredInterface(TKRecordsList, ClusterCode, InterfaceDetails, theInterface.FullRecords, theInterface.FilePath, PropertyCode, theInterface.ImportDelimiter, InRecordCode, OutRecordCode, TKInterfacesLeaves, theInterface.DefaultDateOutToDateIn, TKSummaryList)
                        Else
                            Log.WriteEntry("Empty TK interface Import Delimiter", System.Diagnostics.SourceLevels.Critical)
                        End If
                    End If
                Else
                    Log.WriteEntry("No TK Interface File Path", System.Diagnostics.SourceLevels.Critical)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Parses a delimited file line by line. Each line is split into fields, and each field is
        ''' read at the position its interface detail gives and then validated. Lines that pass go
        ''' to ProcessTKRecord with the collected values. A line that fails a check, has the wrong
        ''' field count or throws is not processed; the field count and thrown errors are written to
        ''' the summary as "Invalid".
        ''' </summary>
        Private Sub HandleDelimiteredInterface(ByRef TKRecordsList As List(Of TKRecords), ClusterCode As String, InterfaceDetails As List(Of TKInterfaceDetail), IsFullRecord As Boolean, FilePath As String, PropertyCode As String, ImportDelimiter As String, ByVal InRecordCode As String, ByVal OutRecordCode As String, TKInterfacesLeaves As List(Of TKInterfaceLeaf), DefaultDateOutToDateIn As Boolean, TKSummaryList As List(Of TKSummary))
            Log.WriteEntry("Start", System.Diagnostics.SourceLevels.Critical)
            Dim fReader As System.IO.StreamReader = Nothing
            'TKRecords parameters

            Dim ln As String = ""
            Dim EmployeeNumber As String = ""
            ' These values, the dates, the employee number and the TK number are set once before
            ' the loop and not cleared per line; a layout without one of these fields passes the
            ' previous line's value, or the initial one, to ProcessTKRecord.
            Dim InDevice, OutDevice, RecordType As String
            InDevice = ""
            OutDevice = ""
            RecordType = ""
            Dim TKSingleValueList As New List(Of String)

            ' New Date is the default DateTime value, and it stays that way when no date field is
            ' in the layout.
            Dim InDate, OutDate As Date
            InDate = New Date
            OutDate = New Date
            Dim TKNumber As String = ""

            ' A missing file is only logged, so the interface adds nothing to either list.
            If My.Computer.FileSystem.FileExists(FilePath) Then
                Dim CallerPropertyCode As String = PropertyCode
                fReader = New System.IO.StreamReader(FilePath)
                Log.WriteEntry("Start reading File: " & FilePath, System.Diagnostics.SourceLevels.Critical)
                While fReader.EndOfStream = False
                    ln = fReader.ReadLine
                    PropertyCode = CallerPropertyCode
                    Try
                        Log.WriteEntry("Read Record : " & ln, System.Diagnostics.SourceLevels.Critical)
                        ' Empty lines, such as a trailing blank line, are skipped without a
                        ' summary entry.
                        If String.IsNullOrEmpty(ln) Then
                            Log.WriteEntry("Empty Record, Skip", System.Diagnostics.SourceLevels.Critical)
                            Continue While
                        End If
                        ' CChar keeps only the first character of the delimiter, so with "," the
                        ' line "A,B,C" yields three fields.
                        TKSingleValueList = ln.Split(CChar(ImportDelimiter)).ToList
                        ' The check needs an exact match, so a line with more fields than details
                        ' is rejected as well as one with fewer; "A,B,C" needs exactly three
                        ' interface details.
                        If TKSingleValueList.Count <> InterfaceDetails.Count Then
                            Log.WriteEntry("Invalid Record, TK Record fields count is less than TK interface details records", System.Diagnostics.SourceLevels.Critical)
                            AppendToSummaryLog(TKSummaryList, ln, "Invalid", "TK Record fields count is less than TK interface details records")
                            Continue While
                        End If

                        ' Details are handled in list order, so a detail that changes PropertyCode
                        ' or the employee affects the checks of the details after it.
                        For Each InterfaceDet As TKInterfaceDetail In InterfaceDetails
                            Select Case InterfaceDet.FieldValue
                                'TK Record Parameters
                                Case "EmployeeNumber"
                                    ' FieldPosition is 1-based: a detail with position 3 reads the
                                    ' third field, index 2.
                                    EmployeeNumber = TKSingleValueList(InterfaceDet.FieldPosition - 1)
                                    Log.WriteEntry("Read Employee Number field from the record, field value : " & EmployeeNumber, System.Diagnostics.SourceLevels.Critical)
                                    ' Continue While leaves both the For Each and the Select and
                                    ' moves to the next file line, so ProcessTKRecord is not
                                    ' called for a line that fails any check. The validator
                                    ' receives the summary list and the raw line.
                                    If Not ValidateEmployeeByEmployeeNumber(ClusterCode, PropertyCode, EmployeeNumber, TKSummaryList, ln) Then
                                        Continue While
                                    End If
                                    ' Each employee field fills in the other key: an employee
                                    ' number gives the TK number, and a TK number gives the
                                    ' employee number and property.
                                    Dim TheEmployee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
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
                                ' "Date" and "DateIn" set the same variable, so a layout with both
                                ' keeps the later one in detail order.
                                Case "Date", "DateIn"
                                    Dim DateVal As String = TKSingleValueList(InterfaceDet.FieldPosition - 1)
                                    Log.WriteEntry("Read Date/DateIn field from the record, field value : " & DateVal, System.Diagnostics.SourceLevels.Critical)
                                    If Not ValidateDate(ClusterCode, PropertyCode, DateVal, InterfaceDet.FieldFormat, TKSummaryList, ln) Then
                                        Continue While
                                    End If
                                    ' The date is parsed only after ValidateDate passes with the
                                    ' same format; a Nothing provider makes ParseExact use the
                                    ' current culture.
                                    InDate = Date.ParseExact(DateVal, InterfaceDet.FieldFormat, Nothing)
                                Case "DateOut"
                                    Dim DateVal As String = TKSingleValueList(InterfaceDet.FieldPosition - 1)
                                    Log.WriteEntry("Read DateOut field from the record, field value : " & DateVal, System.Diagnostics.SourceLevels.Critical)
                                    If Not ValidateDate(ClusterCode, PropertyCode, DateVal, InterfaceDet.FieldFormat, TKSummaryList, ln) Then
                                        Continue While
                                    End If
                                    OutDate = Date.ParseExact(DateVal, InterfaceDet.FieldFormat, Nothing)
                                ' Device values are stored as the raw field text once validated,
                                ' not as a converted number.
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
                                    ' The record type is checked against the interface's in and
                                    ' out codes and leaves before it is stored for
                                    ' ProcessTKRecord.
                                    If Not ValidateRecordType(ClusterCode, PropertyCode, RecordType, TKSummaryList, ln, TKInterfacesLeaves, InRecordCode, OutRecordCode) Then
                                        Continue While
                                    End If
                            End Select
                        Next
                        'Call the Common import Function to handle common validation and handle Tk Records and Summary Logs

                        ProcessTKRecord(TKRecordsList, PropertyCode, TKNumber, EmployeeNumber, InDate, OutDate, InDevice, OutDevice, ClusterCode, RecordType, IsFullRecord, InRecordCode, OutRecordCode, TKInterfacesLeaves, DefaultDateOutToDateIn, TKSummaryList, ln)

                    Catch ex As Exception
                        ' Any exception in a line, including one thrown by ProcessTKRecord, marks
                        ' that line "Invalid" with the exception message, and reading goes on.
                        Log.WriteEntry("Error : " & ex.Message, System.Diagnostics.SourceLevels.Critical)
                        AppendToSummaryLog(TKSummaryList, ln, "Invalid", ex.Message)
                    End Try
                End While
                ' The reader is released only after the whole file has been read.
                fReader.Dispose()
                fReader.Close()
                fReader = Nothing
            Else
                Log.WriteEntry("Interface file path : " & FilePath & " does not exists", System.Diagnostics.SourceLevels.Critical)
            End If
        End Sub

    End Class
End Namespace
