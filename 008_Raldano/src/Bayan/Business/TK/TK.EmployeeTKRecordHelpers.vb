' Looks up, validates and rewrites an employee's time-keeping records for the TK business manager.
' The lookup helpers query TKRecordPrst over the shared DataContext. The swipe-in check compares
' the device location and the employment dates, and GetAdjustedEndDate works out a shift end from
' the employee's earliest record plus working hours and gaps. The first UpdateTKRecord overload
' picks the end time and flags for each transaction type, then hands off to the second overload,
' which writes the fields and persists through TKRecordPrst.
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Persistence.DBContext
Imports System.Data.Entity
Namespace Bayan.Business.TK
Partial Public Class TK
    Inherits Base.BusinessManagerBase
    Implements ITK

#Region "TKRecord"
    Private Function GetEmployeeTKRecord(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TransTypeCode As String, StartDate As DateTime) As TKRecord
        ' SingleOrDefault returns Nothing when no record matches all five keys and throws when
        ' more than one does.
        Dim Result As TKRecord = (From record As TKRecord In New TKRecordPrst(DataContext).GetAll() Where record.ClusterCode = ClusterCode AndAlso record.PropertyCode = PropertyCode AndAlso record.EmployeeNumber = EmployeeNumber AndAlso record.TransTypeCode = TransTypeCode AndAlso record.StartDate = StartDate).SingleOrDefault()
        Return Result
    End Function

    Private Function GetEmployeeOpenedAttendanceTKRecord(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As TKRecord
        ' Only records that are still open and of type "A" or "L" count as an open attendance
        ' record.
        Dim Result As IQueryable(Of TKRecord) = (From Record As TKRecord In New TKRecordPrst(DataContext).GetAll() Where Record.ClusterCode = ClusterCode AndAlso Record.PropertyCode = PropertyCode AndAlso Record.EmployeeNumber = EmployeeNumber AndAlso Record.Closed = False AndAlso (Record.TransTypeCode = "A" Or Record.TransTypeCode = "L"))

        ' Count and SingleOrDefault each run the query, so the same filter is evaluated twice.
        If Result.Count > 1 Then
            Throw New MultipeOpenedTKRecordsException("Employee=" & EmployeeNumber)
        End If
        Return Result.SingleOrDefault()

    End Function

    ''' <summary>
    ''' The device's location must list the employee's cluster and property, or the swipe is refused
    ''' before any date check.
    ''' </summary>
    Private Function ISEmployeeAllowToSwipeIn(Employee As Employee, TKDate As DateTime, Device As TKDevice) As Boolean

        If Not Device.TKLocation.TKLocationProperties.Any(Function(LocationProperty) LocationProperty.ClusterCode = Employee.ClusterCode And LocationProperty.PropertyCode = Employee.PropertyCode) Then
            Return False
        End If
        ' For any state other than "T", only the start date limits the swipe. For "T", a
        ' termination date before TKDate also refuses it. All comparisons use the date part only.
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


    ''' <summary>
    ''' The start comes from the employee's earliest record between TheDate and the next day, or is
    ''' TheDate itself when no employee number is given.
    ''' </summary>
    Public Function GetAdjustedEndDate(Shift As TKShift, EmployeeNumber As String, TheDate As DateTime) As DateTime

        Dim Hour As Integer
        Dim Minute As Integer
        Dim EndDate As DateTime
        Dim Second As Decimal
        Dim Date1 As DateTime
        Dim StartDate As Nullable(Of DateTime)
        Dim WorkingHours As String
        If Not String.IsNullOrEmpty(EmployeeNumber) Then
            StartDate = GetEmployeeStartDateFromTKRecord(Shift.ClusterCode, Shift.PropertyCode, EmployeeNumber, TheDate, DateAdd(DateInterval.Day, 1, TheDate))
        Else
            StartDate = TheDate
        End If
        If StartDate Is Nothing Then
            ' Return Nothing from a DateTime function yields the default DateTime value, which
            ' callers test with Result = Nothing.
            Return Nothing
        Else
            ' If the working hours convert to "08:30" and the start is 07:00, hours and minutes
            ' are added separately to give 15:30.
            WorkingHours = ConvertDecimalToTime(Shift.WorkingHours, MainHelper.TimeConversionFormat.HHmm)
            Hour = WorkingHours.ToString().Split(":")(0)
            Minute = WorkingHours.ToString().Split(":")(1)

            EndDate = DateAdd(DateInterval.Hour, Hour, StartDate.Value)
            EndDate = DateAdd(DateInterval.Minute, Minute, EndDate)

            Date1 = CDate(ConvertDecimalToTime(Shift.WorkingHours, MainHelper.TimeConversionFormat.HHmm))
            Second = Date1.Hour * 3600 + Date1.Minute * 60 + Date1.Second
            Dim Work As Decimal = GetTotalGaps(Shift.ClusterCode, Shift.PropertyCode, EmployeeNumber, TheDate, Shift.ShiftCode)

            ' The gap total is added as minutes. For example, 30 moves 15:30 to 16:00.
            EndDate = DateAdd(DateInterval.Minute, Work, EndDate)
            Return EndDate
        End If

    End Function


    Private Sub UpdateTKRecord(TkRecord As TKRecord, TransTypeCode As String, StartTime As DateTime, EndTime As Nullable(Of DateTime), StartDeviceNumber As Nullable(Of Integer), EndDeviceNumber As Nullable(Of Integer), VacationTypeCode As String, MaximumHoursAutoClosed As Boolean, AutoClosed As Boolean, Commit As Boolean)

        Select Case TransTypeCode
            ' For "L" records, the expected end is the start's calendar day at the shift's end
            ' hour and minute, with seconds set to 0.
            Case "L"
                Dim ExpectedEndDate As DateTime
                Dim MisPunchdate As DateTime
                Dim ShiftCode As String
                Dim Shift As TKShift
                Dim TKDailySheet As TKDailySheet
                MisPunchdate = StartTime.Date
                ShiftCode = TkRecord.Employee.DefaultShiftCode
                TKDailySheet = GetTKDailySheet(TkRecord.ClusterCode, TkRecord.PropertyCode, TkRecord.EmployeeNumber, MisPunchdate.Date)
                If TKDailySheet IsNot Nothing Then
                    ' A non-blank shift on that day's daily sheet overrides the employee's default
                    ' shift.
                    If Not String.IsNullOrWhiteSpace(TKDailySheet.ShiftCode) Then
                        ShiftCode = TKDailySheet.ShiftCode
                    End If
                End If
                Shift = GetST().GetShift(TkRecord.ClusterCode, TkRecord.PropertyCode, ShiftCode)
                ExpectedEndDate = New DateTime(StartTime.Year, StartTime.Month, StartTime.Day, Shift.EndTime.Hour, Shift.EndTime.Minute, 0)
                If MaximumHoursAutoClosed Then
                    Dim AttendanceSetup As AttendanceSetup
                    Dim Result As DateTime
                    AttendanceSetup = GetST().GetAttendanceSetup(TkRecord.ClusterCode, TkRecord.PropertyCode)
                    ' Under shift mode 2, the adjusted end replaces the shift end only when it
                    ' falls strictly after StartTime and before ExpectedEndDate.
                    If AttendanceSetup.ShiftModeCode = 2 Then

                        Result = GetAdjustedEndDate(Shift, TkRecord.EmployeeNumber, MisPunchdate)
                        If Not Result = Nothing AndAlso Result < ExpectedEndDate AndAlso Result > StartTime Then
                            ExpectedEndDate = Result
                        End If
                    End If
                    ' An auto-closed "L" record ends at the expected end with no end device, and
                    ' is marked closed and auto-closed.
                    UpdateTKRecord(TkRecord, StartTime, ExpectedEndDate, VacationTypeCode, StartDeviceNumber, Nothing, True, True, Nothing, Commit)
                Else

                    ' A later punch is clamped to the shift end. If EndTime is Nothing, the
                    ' comparison is not True, so nothing is clamped.
                    If EndTime > ExpectedEndDate Then
                        EndTime = ExpectedEndDate
                    End If
                    UpdateTKRecord(TkRecord, StartTime, EndTime, VacationTypeCode, StartDeviceNumber, EndDeviceNumber, True, False, Nothing, Commit)
                End If

            Case Else

                If MaximumHoursAutoClosed Then
                    ' Other types closed for exceeding maximum hours keep no end time but are
                    ' still marked closed and auto-closed.
                    UpdateTKRecord(TkRecord, StartTime, Nothing, VacationTypeCode, StartDeviceNumber, EndDeviceNumber, True, True, Nothing, Commit)
                Else
                    UpdateTKRecord(TkRecord, StartTime, EndTime, VacationTypeCode, StartDeviceNumber, EndDeviceNumber, True, AutoClosed, Nothing, Commit)
                End If
        End Select

    End Sub


    ''' <summary>
    ''' Overwrites every listed field, stamps LastModifiedOn with the local time and saves through a
    ''' new TKRecordPrst, committing according to Commit.
    ''' </summary>
    Private Sub UpdateTKRecord(TKRecord As TKRecord, StartTime As DateTime, EndTime As Nullable(Of DateTime), VacationTypeCode As String, StartDeviceNumber As Nullable(Of Integer), EndDeviceNumber As Nullable(Of Integer), Closed As Boolean, AutoClosed As Boolean, LastModifiedBy As Nullable(Of Integer), Commit As Boolean)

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


    Private Function GetEmployeeStartDateFromTKRecord(clusterCode As String, propertyCode As String, employeeNumber As String, fromDate As DateTime, toDate As DateTime) As Nullable(Of DateTime)
        Dim tkRecord As TKRecord
        Dim q = GetEmployeeTKRecordsbyInterval(clusterCode, propertyCode, employeeNumber, fromDate, toDate)
        ' Ordering by StartDate makes the earliest record in the interval supply the start. An
        ' empty interval gives Nothing.
        tkRecord = (From x In q Order By x.StartDate).FirstOrDefault()
        If tkRecord Is Nothing Then
            Return Nothing
        Else
            Return tkRecord.StartDate
        End If
    End Function

#End Region

End Class
End Namespace
