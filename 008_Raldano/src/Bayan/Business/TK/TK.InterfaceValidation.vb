' Validates single timekeeping records read from an import before they are stored, checking the
' employee, date and device fields and deciding how each swipe pairs with the employee's open
' record. Every validator writes start and end entries to the event log. On rejection it appends
' an "Invalid" entry for the raw record string to the caller's summary list and returns False, so
' that list builds up an outcome per record. The two pairing validators search the caller's record
' list for an open record with no EndDate, read the double-swipe interval and maximum hours from
' the scouter setup for the cluster and property, and also write error-log entries.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions.Views.Timekeeping
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Scouter
Imports Raldano.Core.DynamicLinq

Namespace Bayan.Business.TK
Partial Public Class TK
    Inherits BusinessManagerBase
    Implements ITK


#Region "Timekeeping Interface"


    ''' <summary>
    ''' An empty or null employee number is rejected before any lookup is made.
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

        ' The lookup uses cluster, property and employee number. A profile found without a TK
        ' number counts as missing, so every accepted employee can later be matched by TK number.
        Dim Employee As Employee = Me.GetST.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        If Employee Is Nothing OrElse Employee.TKNumber Is Nothing OrElse Employee.TKNumber = "" Then
            Log.WriteEntry("Inavlid Record, " & "Employee Number :" & EmployeeNumber & " has no profile", EventLogEntryType.Information)
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Employee Number :" & EmployeeNumber & " has no profile", "", "")
            Return False
        End If

        Log.WriteEntry("End, Valid Employee Number", EventLogEntryType.Information)
        Return True
    End Function
    ''' <summary>
    ''' Matches the employee on TK number alone, so a record is rejected only when the number is
    ''' empty or no employee carries it.
    ''' </summary>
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

        ' Only the cluster code goes to this lookup, so PropertyCode has no effect on this check.
        Dim Employee As Employee = Me.GetEmployeeByTKNumber(ClusterCode, TKNumber)
        If Employee Is Nothing Then
            Log.WriteEntry("Inavlid Record, " & "Employee TKNumber :" & TKNumber & " has no profile", EventLogEntryType.Information)
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Employee TKNumber :" & TKNumber & " has no profile", "", "")
            Return False
        End If

        Log.WriteEntry("End, Valid Employee TKNumber", EventLogEntryType.Information)
        Return True
    End Function
    ''' <summary>
    ''' Checks only that the date string parses under the given format; the parsed value is thrown
    ''' away and nothing is compared against it.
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
            ' ParseExact needs the string to match the format exactly, so a value that carries a
            ' time part fails against a date-only format. A Nothing provider means the current
            ' culture applies. Any exception becomes a rejection rather than leaving the method.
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
    ''' <summary>
    ''' Accepts a device only when its number converts to an integer and that integer names a
    ''' timekeeping device in the cluster.
    ''' </summary>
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
            DeviceNumberValue = CInt(DeviceNumber)
        Catch ex As Exception
            Log.WriteEntry("Inavlid Record, Device Number " & DeviceNumber & " is not a valid number", EventLogEntryType.Information)
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Device Number " & DeviceNumber & " is not a valid number", "", "")
            Return False
        End Try
        ' The device is looked up by cluster and converted number, so property code plays no part
        ' here.
        Dim Device As Device = Me.GetST.GetTimeKeepingDeviceView(ClusterCode, DeviceNumberValue)
        If Device Is Nothing Then
            Log.WriteEntry("Inavlid Record, Device with Number " & DeviceNumber & " does not exists", EventLogEntryType.Information)
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Device with Number " & DeviceNumber & " does not exists", "", "")
            Return False
        End If

        Log.WriteEntry("End, Valid Device Number", EventLogEntryType.Information)
        Return True
    End Function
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

        ' The setup is read twice, once per value. DoubleSwipeInterval is compared in minutes and
        ' TKMaximumHours in hours; a maximum of zero turns auto-closing off.
        Dim DoubleSwipeInterval As Integer = Me.GetST.GetScouterSetup(ClusterCode, PropertyCode).DoubleSwipeInterval
        Log.WriteEntry("Get Double Swipe Interval, value = " & DoubleSwipeInterval, EventLogEntryType.Information)

        Dim TKMaximumHours As Integer = Me.GetST.GetScouterSetup(ClusterCode, PropertyCode).TKMaximumHours
        Log.WriteEntry("Get TKMaximum Hours, Value = " & TKMaximumHours, EventLogEntryType.Information)

        ' The duplicate check gets the fixed transaction code "A". When it fails, validation stops
        ' here with False, before any pairing is tried.
        If Not Me.CheckIfDuplicateRecord(TKRecordsList, TK, TKSummaryList, TKRecordString, "A") Then
            Return False
        End If

        Log.WriteEntry("Get Last Check In Record ", EventLogEntryType.Information)
        ' The open record is the first one in list order with no EndDate for this employee, which
        ' is not necessarily the latest one.
        Dim LastCheckIn As TKRecords = TKRecordsList.Where(Function(x) x.EndDate Is Nothing _
                                                                                    AndAlso x.EmployeeNumber = TK.EmployeeNumber).FirstOrDefault
        If LastCheckIn IsNot Nothing Then
            Log.WriteEntry("Last Check In Record " & LastCheckIn.StartDate.ToString, EventLogEntryType.Information)
            ' LowDate and HighDate bound the gap between the open record and the new swipe. An
            ' in-record dated before the open one swaps them so the gap is never negative.
            Dim MaxDate As System.DateTime = LastCheckIn.StartDate, LowDate As System.DateTime = MaxDate, HighDate As System.DateTime = TK.StartDate
            If TK.RecordType = InRecordCode Then
                If TK.StartDate < MaxDate Then
                    LowDate = TK.StartDate
                    HighDate = MaxDate
                End If
            ElseIf TK.RecordType = OutRecordCode Then
                ' An out-record dated before the open in-record cannot close it, so it is logged
                ' as an error and discarded.
                If TK.StartDate < MaxDate Then
                    Log.WriteEntry("Invalid Record, Out-record date:" & TK.StartDate.ToString & _
                                                " is less than in-record date: " & MaxDate.ToString & " , Record discarded", EventLogEntryType.Information)
                    Me.AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, TKErrors.OutRecordLessThanInRecord, _
                                    "Out-record date less than in-record , Record discarded")
                    Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Out-record date:" & TK.StartDate.ToString & " is less than in-record date: " & MaxDate.ToString & " , Record discarded", TK.RecordType, "")
                    Return False
                End If
            End If


            ' A double swipe is two swipes on the same calendar day that are closer than the
            ' interval. With an interval of 5, an open in at 08:00 and a new in at 08:03 give 3
            ' minutes and are rejected. Swipes on different days pass even if they are minutes
            ' apart.
            If LowDate.Date = HighDate.Date AndAlso (HighDate - LowDate).TotalMinutes < DoubleSwipeInterval Then
                Me.AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, TKErrors.InvalidDoubleSwipe, _
                "Employee Not Allowed To Swipe In")
                Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Employee Not Allowed To Swipe In", TK.RecordType, "")
                Log.WriteEntry("Invalid Record, Employee Not Allowed To Swipe In", EventLogEntryType.Information)
                Return False
            End If

            ' Gap in hours between the open record and the new in-record. It only decides between
            ' auto-closing and rejecting when an in-record arrives while another is still open.
            Dim Theoretical As Double = (HighDate - LowDate).TotalHours
            'In record
            If TK.RecordType = InRecordCode Then
                'Check if the hours exceed the Maximum TK
                If Theoretical >= 0 Then
                    ' With a maximum of 16, an open in at 08:00 and a new in at 09:00 the next day
                    ' give 25 hours, so the record is imported and flagged as auto-closed. At
                    ' 20:00 the same day the gap is 12 hours, so the record falls through to the
                    ' rejection below.
                    If TKMaximumHours <> 0 And Theoretical >= TKMaximumHours Then
                        Me.AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, TKErrors.AutoClosedRecord, _
                        "Auto Closed Record")
                        Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Imported", "Auto Closed Record", TK.RecordType, "")
                        Log.WriteEntry("Auto Closed Record", EventLogEntryType.Information)
                        Return True
                    End If

                    ' A second in-record inside the maximum window, or any second in-record when
                    ' the maximum is zero, is rejected because the earlier one is still open.
                    Me.AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, TKErrors.OldInRecord, _
                        "Unclosed In Record ")
                    Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Unclosed In Record ", TK.RecordType, "")
                    Log.WriteEntry("Invalid Record, Unclosed In Record ", EventLogEntryType.Information)
                    Return False
                End If
            End If
        Else
            ' With no open record, an in-record starts a new one and is imported, while any other
            ' record type has nothing to close and is rejected.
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

        ' Reached by out-records dated at or after the open in-record that passed the double-swipe
        ' check, and by record types that match neither code. Both are imported.
        Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Imported", "", TK.RecordType, "")
        Return True
    End Function
    ''' <summary>
    ''' Pairs leave swipes the same way as attendance swipes, but can limit the open-record search
    ''' to one transaction type. It has no maximum-hours rule, and it rejects every record when
    ''' nothing is open.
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

        ' Only the double-swipe interval is used below. The maximum-hours value is read and logged
        ' but never tested in this method.
        Dim DoubleSwipeInterval As Integer = Me.GetST.GetScouterSetup(ClusterCode, PropertyCode).DoubleSwipeInterval
        Log.WriteEntry("Get Double Swipe Interval, value = " & DoubleSwipeInterval, EventLogEntryType.Information)

        Dim TKMaximumHours As Integer = Me.GetST.GetScouterSetup(ClusterCode, PropertyCode).TKMaximumHours
        Log.WriteEntry("Get TKMaximum Hours, Value = " & TKMaximumHours, EventLogEntryType.Information)

        ' Unlike the attendance check, the caller's transaction type code is passed on to the
        ' duplicate check.
        If Not Me.CheckIfDuplicateRecord(TKRecordsList, TK, TKSummaryList, TKRecordString, TransTypeCode) Then
            Return False
        End If

        Log.WriteEntry("Get Last Check In Record ", EventLogEntryType.Information)
        ' LastCheckIn and MaxDate are declared As Object, so StartDate and the date comparisons on
        ' them are resolved late-bound at run time.
        Dim LastCheckIn As Object
        ' An empty code matches any open record of the employee, while a non-empty code only
        ' matches an open record of that transaction type. An open record of another type
        ' therefore counts as no open record.
        If TransTypeCode = "" Then
            LastCheckIn = TKRecordsList.Where(Function(x) x.EndDate Is Nothing _
                                                                    AndAlso x.EmployeeNumber = TK.EmployeeNumber).FirstOrDefault
        Else
            LastCheckIn = TKRecordsList.Where(Function(x) x.EndDate Is Nothing _
                                                                    AndAlso x.EmployeeNumber = TK.EmployeeNumber And x.TransactionType = TransTypeCode).FirstOrDefault
        End If

        If LastCheckIn IsNot Nothing Then
            Log.WriteEntry("Last Check In Record " & LastCheckIn.StartDate.ToString, EventLogEntryType.Information)
            Dim MaxDate As Object = LastCheckIn.StartDate, LowDate As Date = MaxDate, HighDate As Date = TK.StartDate
            ' Same ordering as for attendance: an earlier in-record swaps the bounds, and an
            ' out-record before the open in-record is discarded.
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

            ' Same same-day double-swipe rule as for attendance, using the interval in minutes.
            If LowDate.Date = HighDate.Date AndAlso (HighDate - LowDate).TotalMinutes < DoubleSwipeInterval Then
                Me.AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, TKErrors.InvalidDoubleSwipe, _
                "Employee Not Allowed To Swipe In")
                Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Employee Not Allowed To Swipe In", TK.RecordType, "")
                Log.WriteEntry("Invalid Record, Employee Not Allowed To Swipe In", EventLogEntryType.Information)
                Return False

            End If

        Else

            ' With no matching open record the record is rejected whatever its type, in-records
            ' included, and logged as EmployeeHasNoInRecord.
            Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Invalid", "Employee has no in-record, out record discarded", TK.RecordType, "")
            Me.AppendToErrorLog(ClusterCode, PropertyCode, TK.TKNumber, TK.EmployeeNumber, TK.StartDeviceNumber, TKErrors.EmployeeHasNoInRecord, _
            "Employee has no in-record, out record discarded")
            Log.WriteEntry("Invalid Record, Employee has no in-record, out record discarded", EventLogEntryType.Information)
            Return False
        End If

        ' Any record that has an open record and passed the ordering and double-swipe checks is
        ' imported. An in-record arriving on an open one is not rejected here.
        Me.AppendToSummaryLog(TKSummaryList, TKRecordString, "Imported", "", TK.RecordType, "")

        Return True
    End Function
#End Region

End Class
End Namespace
