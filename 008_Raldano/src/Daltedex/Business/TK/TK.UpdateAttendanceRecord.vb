' Validates an edited time-keeping attendance record for one employee, saves it, then refreshes
' that employee's attendance sheet for the record's working day. The single method runs the
' closed-month check, then the termination-date, future-date and maximum-hours rules. It works out
' which calendar day a record on an overnight shift belongs to, and rejects an open-ended record
' while another unclosed record exists. It also rejects overlaps with the employee's other records
' before handing the entity to the persistence object. Each failed rule throws a typed exception
' before Update is reached, so nothing is written.
Imports Raldano.Daltedex.Entities
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Core
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Data.Entity
Imports Raldano.Daltedex.Base
Imports Raldano.Core.ReportBaseNameSpace
Imports Raldano.Daltedex.Persistence.DBContext
Imports System.Data

Namespace Daltedex.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements Interfaces.TK.ITK

        Public Sub UpdateTKAttendanceRecord(ByVal TKRecordEntity As TKRecord, Optional ByVal Commit As Boolean = True) Implements Interfaces.TK.ITK.UpdateTKAttendanceRecord

            ' The closed-month check runs before any other rule.
            RecordUpdatedinClosedMonth(TKRecordEntity.ClusterCode, TKRecordEntity.PropertyCode, TKRecordEntity.StartDate, TKRecordEntity.EndDate)
            Dim TKRecordPrstDataObject As New TKRecordPrst(DataContext)
            Dim SEPEntity As Employee = GetEmployee(TKRecordEntity.ClusterCode, TKRecordEntity.PropertyCode, TKRecordEntity.EmployeeNumber)
            Dim KeyWordsList As List(Of ExceptionKeyWord)
            Dim CurrentShift As TKShift = SEPEntity.TKShift
            Dim CurrentShiftStartTime As TimeSpan = CurrentShift.StartTime.TimeOfDay
            Dim CurrentShiftEndTime As TimeSpan = CurrentShift.EndTime.TimeOfDay
            Dim StartDateWithoutTime As DateTime
            Dim TMPDATE As Nullable(Of Integer)
            Dim OneDayStartWithoutTime As DateTime
            Dim OneDayEndWithoutTime As DateTime

            StartDateWithoutTime = TKRecordEntity.StartDate.Date
            ' A termination date equal to DateTime.MinValue counts as no termination, so the
            ' period check below is skipped.
            If SEPEntity.TerminationDate.HasValue AndAlso SEPEntity.TerminationDate <> DateTime.MinValue Then

                If ((TKRecordEntity.StartDate > SEPEntity.TerminationDate) OrElse (TKRecordEntity.EndDate.HasValue AndAlso ((TKRecordEntity.EndDate <> DateTime.MinValue) AndAlso (TKRecordEntity.EndDate > SEPEntity.TerminationDate)))) Then
                    KeyWordsList = New List(Of ExceptionKeyWord)
                    ' The termination date goes into the exception keywords as day/month/year text
                    ' for the error message.
                    KeyWordsList.Add(New ExceptionKeyWord(CType(SEPEntity.TerminationDate, DateTime).ToString("dd/MM/yyyy")))
                    Throw New InvalidDatePeriodForTerminatedEmployee With {.ExceptionKeyWords = KeyWordsList}
                End If

            End If

            ' Both ends are compared with the local clock, so a record may not start or end later
            ' than the moment of saving.
            If TKRecordEntity.StartDate > Now OrElse (TKRecordEntity.EndDate.HasValue AndAlso ((TKRecordEntity.EndDate <> DateTime.MinValue) AndAlso (TKRecordEntity.EndDate > Now))) Then
                Throw New InvalidFutureDate
            End If
            Dim IsExceedMaximumHoursNum As Boolean = False
            If TKRecordEntity.EndDate.HasValue AndAlso ((TKRecordEntity.EndDate <> DateTime.MinValue)) Then
                'maximum hours of one day
                Dim DBScouterSetupPrst As New ScouterSetupPrst(DataContext)
                ' SingleOrDefault expects at most one setup row per cluster and property; with
                ' none, TMPDATE is Nothing and no hour limit applies.
                TMPDATE = (From i In DBScouterSetupPrst.GetAll Where i.ClusterCode = TKRecordEntity.ClusterCode AndAlso i.PropertyCode = TKRecordEntity.PropertyCode).Select(Function(i) i.TKMaximumHours).SingleOrDefault
                ' For example, 08:00 to 20:30 is 12.5 hours, which exceeds a limit of 12 and leads
                ' to InvalidEndDate.
                If TMPDATE.HasValue AndAlso (TKRecordEntity.EndDate - TKRecordEntity.StartDate).Value.TotalHours > TMPDATE Then
                    IsExceedMaximumHoursNum = True
                End If
            End If
            If IsExceedMaximumHoursNum Then
                Throw New InvalidEndDate
            End If

            'A + B = end datet 
            'A a converted date of CurrentShiftStartTime 
            'B is CurrentShiftHours 
            If CurrentShift.StartTime.Day <> CurrentShift.EndTime.Day Then
                'The shift is between tow days so try to see the A 
                If TKRecordEntity.StartDate.TimeOfDay >= New TimeSpan(0, 0, 0) Then

                    ' The window for an overnight shift is anchored to the previous day. For a
                    ' 22:00 shift of 9 hours, a record starting at 03:00 on the 5th falls in the
                    ' window from 22:00 on the 4th to 07:00 on the 5th.
                    OneDayStartWithoutTime = TKRecordEntity.StartDate.Date.AddDays(-1).AddHours(CurrentShiftStartTime.Hours).AddMinutes(CurrentShiftStartTime.Minutes).AddSeconds(CurrentShiftStartTime.Seconds)
                    OneDayEndWithoutTime = OneDayStartWithoutTime.AddHours(CType(CurrentShift.ShiftHours, Double))

                    If TKRecordEntity.StartDate >= OneDayStartWithoutTime AndAlso TKRecordEntity.StartDate < OneDayEndWithoutTime Then
                        ' Such a record is credited to the day the shift began, the 4th in the
                        ' example. One starting at 23:00 on the 5th lies outside that window and
                        ' keeps the 5th.
                        StartDateWithoutTime = OneDayStartWithoutTime.Date
                    End If

                End If
            End If
            If (Not TKRecordEntity.EndDate.HasValue) Then

                'If EndDate is null 
                Dim TKRecordList As IQueryable(Of TKRecord) = TKRecordPrstDataObject.GetAll

                ' The record being edited is recognised by its trans type and start date together.
                ' Any other unclosed record of the employee therefore blocks saving this record
                ' without an end date.
                Dim StartingRecord As TKRecord = (From i In TKRecordList
                         Where i.ClusterCode = TKRecordEntity.ClusterCode AndAlso i.PropertyCode = TKRecordEntity.PropertyCode AndAlso i.EmployeeNumber = TKRecordEntity.EmployeeNumber AndAlso (i.TransTypeCode <> TKRecordEntity.TransTypeCode OrElse i.StartDate <> TKRecordEntity.StartDate) AndAlso Not i.Closed).FirstOrDefault

                If StartingRecord IsNot Nothing Then
                    KeyWordsList = New List(Of ExceptionKeyWord)
                    KeyWordsList.Add(New ExceptionKeyWord(CStr(StartingRecord.StartDate)))
                    Throw New TKRecordClosedException With {.ExceptionKeyWords = KeyWordsList}

                End If

            End If

            Dim TKRecordIntersectionList As IQueryable(Of TKRecord) = TKRecordPrstDataObject.GetAll
            ' The comparisons are strict, so a record that ends exactly when another starts does
            ' not count as an overlap. An edited record without an end only needs to start before
            ' another record's end.
            Dim HasTimeIntersection As Boolean = (From i In TKRecordIntersectionList
                    Where i.ClusterCode = TKRecordEntity.ClusterCode AndAlso i.PropertyCode = TKRecordEntity.PropertyCode AndAlso i.EmployeeNumber = TKRecordEntity.EmployeeNumber AndAlso
               (i.StartDate <> TKRecordEntity.StartDate OrElse i.TransTypeCode <> TKRecordEntity.TransTypeCode) AndAlso TKRecordEntity.StartDate < i.EndDate AndAlso If(TKRecordEntity.EndDate.HasValue, TKRecordEntity.EndDate > i.StartDate, True)).Any
            If HasTimeIntersection Then
                Throw New TKRecordIntersectionTimeException
            End If
            TKRecordPrstDataObject.Update(TKRecordEntity, Commit)

            ' The sheet is refreshed for one day only, the working day derived above, after the
            ' update has been passed to persistence.
            SetAttendenceSheetProperities(TKRecordEntity.ClusterCode, TKRecordEntity.PropertyCode, "", StartDateWithoutTime, StartDateWithoutTime, TKRecordEntity.EmployeeNumber, Nothing, True)
        End Sub
    End Class

End Namespace
