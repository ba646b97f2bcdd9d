' Validates one attendance record for an employee and, if every check passes, inserts it and
' refreshes the attendance sheet for the date it belongs to. The checks run in a fixed order:
' termination date, future dates, the property's maximum span, then a possible move of the
' attendance date to the previous day for shifts that cross midnight. Next come queries against
' daily sheets and existing records for approved or posted days, open records, duplicates and
' overlaps. The first failing check throws, so nothing is written unless all pass. All persistence
' objects share the same DataContext.
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence.DBContext
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Core

Namespace Daltedex.Business.TK
Partial Public Class TK
    Inherits Base.BusinessManagerBase
    Implements ITK

    ''' <summary>
    ''' Commit is passed straight to the insert, so a caller can defer saving and group this record
    ''' with other changes.
    ''' </summary>
    Public Sub InsertTKAttendanceRecord(ByVal TKRecordEntity As TKRecord, Optional ByVal Commit As Boolean = True) Implements ITK.InsertTKAttendanceRecord
        RecordUpdatedinClosedMonth(TKRecordEntity.ClusterCode, TKRecordEntity.PropertyCode, TKRecordEntity.StartDate, TKRecordEntity.EndDate)
        Dim TKRecordCxt As New TKRecordPrst(DataContext)
        Dim TKDailySheetCxt2 As TKDailySheetPrst
        Dim TKRecordExistingEntity As TKRecord

        Dim DuplicateTyping As Boolean
        Dim IntersectionTime As Boolean
        Dim ApprovedDailySheet As Boolean

        Dim _employee As Employee = GetEmployee(TKRecordEntity.ClusterCode, TKRecordEntity.PropertyCode, TKRecordEntity.EmployeeNumber)


        ' The shift's times of day are used further down to work out which attendance date an
        ' overnight record belongs to.
        Dim _TKShift = _employee.TKShift
        Dim _TKShiftStartTime As TimeSpan = _TKShift.StartTime.TimeOfDay
        Dim _TKShiftEndTime As TimeSpan = _TKShift.EndTime.TimeOfDay


        ' The attendance date starts as the calendar day of StartDate and may later move back one
        ' day.
        Dim _TKDate As Date = TKRecordEntity.StartDate.Date

        Dim _terminationDate As Date? = _employee.TerminationDate

        ' A Nothing termination date and New Date (the default Date value) both count as not
        ' terminated.
        If _terminationDate IsNot Nothing AndAlso _terminationDate <> New Date Then 'Terminated employee
            Dim _exceptiontKeyWords As New List(Of ExceptionKeyWord)
            Dim _employeeTerminationDate As Date = _employee.TerminationDate
            _exceptiontKeyWords.Add(New ExceptionKeyWord(_employeeTerminationDate.ToString("dd/MM/yyyy")))
            ' A record is rejected if it starts after the termination date, or if it has a real
            ' end date that is after it.
            If TKRecordEntity.StartDate > _terminationDate OrElse (TKRecordEntity.EndDate IsNot Nothing AndAlso TKRecordEntity.EndDate <> New Date AndAlso TKRecordEntity.EndDate > _terminationDate) Then
                'throw error
                Dim _exception As InvalidDatePeriodForTerminatedEmployee
                ' Both branches throw the same exception type, carrying the termination date
                ' formatted as dd/MM/yyyy.
                If TKRecordEntity.EndDate IsNot Nothing AndAlso TKRecordEntity.EndDate <> New Date AndAlso TKRecordEntity.EndDate > _terminationDate Then
                    'throw error
                    _exception = New InvalidDatePeriodForTerminatedEmployee()
                    _exception.ExceptionKeyWords = _exceptiontKeyWords
                    Throw _exception
                End If
                _exception = New InvalidDatePeriodForTerminatedEmployee()
                _exception.ExceptionKeyWords = _exceptiontKeyWords
                Throw _exception
            End If
        End If


        'Future date
        If TKRecordEntity.StartDate > Now OrElse (TKRecordEntity.EndDate IsNot Nothing AndAlso TKRecordEntity.EndDate <> New Date AndAlso TKRecordEntity.EndDate > Now) Then
            ' Comparisons use local Now, so both the start and any real end date must not be later
            ' than the current moment.
            Throw New InvalidFutureDate()
        End If

        Dim invalidEndDate = False

        If TKRecordEntity.EndDate IsNot Nothing AndAlso TKRecordEntity.EndDate <> New Date Then
            ' SingleOrDefault gives Nothing when the property has no setup row, which means no
            ' limit applies, and it throws if there is more than one row.
            Dim _maximumHoursInt As Nullable(Of Integer) = (From i As ScouterSetup In (New ScouterSetupPrst(DataContext).GetAll()) Where i.ClusterCode = TKRecordEntity.ClusterCode AndAlso i.PropertyCode = TKRecordEntity.PropertyCode Select i.TKMaximumHours).SingleOrDefault
            If _maximumHoursInt IsNot Nothing Then
                Dim span As TimeSpan? = TKRecordEntity.EndDate - TKRecordEntity.StartDate
                Dim _totalHoursInSpan As TimeSpan
                _totalHoursInSpan = span.Value
                Dim _totalhoursDouble As Double = _totalHoursInSpan.TotalHours
                Dim _maximumHoursDobule As Double? = _maximumHoursInt
                ' Example: with a start of 08:00 and an end of 10:00 the next day, the span is 26
                ' hours, so a limit of 24 rejects the record.
                If _totalhoursDouble > _maximumHoursDobule Then
                    invalidEndDate = True
                End If

            End If

        End If
        If invalidEndDate Then Throw New InvalidEndDate()

        ' A shift counts as overnight when its start and end times fall on different days.
        If _TKShift.StartTime.Day <> _TKShift.EndTime.Day Then
            If TKRecordEntity.StartDate.TimeOfDay >= New TimeSpan(0, 0, 0) Then  'From 00:00 To Day shift end shift time 
                ' Example: a 22:00 shift of 8 hours and a record starting at 03:00 on the 10th
                ' give a window of 22:00 on the 9th to 06:00 on the 10th, so the attendance date
                ' becomes the 9th. A record starting at 23:00 on the 10th keeps the 10th.
                Dim _newTKDate As Date = TKRecordEntity.StartDate.Date.AddDays(-1).AddHours(_TKShiftStartTime.Hours).AddMinutes(_TKShiftStartTime.Minutes).AddSeconds(_TKShiftStartTime.Seconds)
                Dim _shiftEndTime As Date = _newTKDate.AddHours(_TKShift.ShiftHours)
                If TKRecordEntity.StartDate >= _newTKDate AndAlso TKRecordEntity.StartDate < _shiftEndTime Then
                    _TKDate = _newTKDate.Date
                End If
            End If

        End If

        TKDailySheetCxt2 = New TKDailySheetPrst(DataContext)

        ' The query is deferred and runs at the Any below.
        Dim result As IQueryable(Of TKDailySheet) = From i As TKDailySheet In TKDailySheetCxt2.GetAll
           Where i.ClusterCode = TKRecordEntity.ClusterCode AndAlso i.PropertyCode = TKRecordEntity.PropertyCode AndAlso i.TKDate = _TKDate AndAlso i.EmployeeNumber = TKRecordEntity.EmployeeNumber

        ApprovedDailySheet = (From i As TKDailySheet In result Where i.Approved = True Or i.Posted = True).Any
        ' An open record is looked up only when the new record has no real end date. It is any
        ' unclosed record for the employee.
        If Not (TKRecordEntity.EndDate IsNot Nothing AndAlso TKRecordEntity.EndDate IsNot Nothing AndAlso TKRecordEntity.EndDate <> New Date) Then
            TKRecordExistingEntity = (From i As TKRecord In TKRecordCxt.GetAll Where i.ClusterCode = TKRecordEntity.ClusterCode AndAlso i.PropertyCode = TKRecordEntity.PropertyCode AndAlso i.EmployeeNumber = TKRecordEntity.EmployeeNumber And Not i.Closed).FirstOrDefault
        End If


        ' A duplicate is the same start and transaction type, whether or not the record is closed.
        DuplicateTyping = (From i As TKRecord In TKRecordCxt.GetAll Where i.ClusterCode = TKRecordEntity.ClusterCode AndAlso i.PropertyCode = TKRecordEntity.PropertyCode AndAlso i.EmployeeNumber = TKRecordEntity.EmployeeNumber And i.StartDate = TKRecordEntity.StartDate And i.TransTypeCode = TKRecordEntity.TransTypeCode).Any
        ' Overlap is checked against closed records only. Example: against an existing
        ' 08:00–16:00, a new 15:00–18:00 overlaps and 16:00–18:00 does not. Without an end date,
        ' the start must fall in the half-open range [start, end).
        IntersectionTime = (From i As TKRecord In TKRecordCxt.GetAll Where i.ClusterCode = TKRecordEntity.ClusterCode AndAlso i.PropertyCode = TKRecordEntity.PropertyCode AndAlso i.Closed AndAlso i.EmployeeNumber = TKRecordEntity.EmployeeNumber AndAlso If(TKRecordEntity.EndDate.HasValue, TKRecordEntity.StartDate < i.EndDate AndAlso TKRecordEntity.EndDate > i.StartDate, TKRecordEntity.StartDate >= i.StartDate AndAlso TKRecordEntity.StartDate < i.EndDate)).Any
        ' The order of these branches sets which exception wins when several conditions hold.
        If ApprovedDailySheet = True Then
            Throw (New InsertingTKRecordIsApprovedInDailySheetException())
        ElseIf TKRecordExistingEntity IsNot Nothing Then
            Dim _exceptionKeyWords As New List(Of ExceptionKeyWord)
            _exceptionKeyWords.Add(New ExceptionKeyWord(TKRecordExistingEntity.StartDate))
            Dim _exception As New TKRecordClosedException()
            _exception.ExceptionKeyWords = _exceptionKeyWords
            Throw _exception
        ElseIf DuplicateTyping Then
            Throw New TKRecordDuplicatedStartDateException()

        ElseIf IntersectionTime Then


            Throw New TKRecordIntersectionTimeException()
        End If


        If Not DuplicateTyping AndAlso TKRecordExistingEntity Is Nothing AndAlso Not ApprovedDailySheet Then
            TKRecordCxt.Insert(TKRecordEntity, Commit)
            ' The sheet is refreshed for the resolved attendance date only, which may be the
            ' previous day for overnight shifts.
            SetAttendenceSheetProperities(TKRecordEntity.ClusterCode, TKRecordEntity.PropertyCode, "", _TKDate, _TKDate, TKRecordEntity.EmployeeNumber, Nothing, True)
        End If

    End Sub

End Class
End Namespace
