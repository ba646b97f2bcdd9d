Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Core.Framework
Imports Raldano.Daltedex.Base
Namespace Daltedex.Business.TK
Partial Public Class TK
    Inherits BusinessManagerBase
    Implements ITK

#Region "General"

    ''' <summary>
    ''' Get Tk records of a cluster/property that are active on the target date.
    ''' </summary>
    Private Function GetTKRecordsByDate(ClusterCode As String, PropertyCode As String, TargetDate As Date) As IQueryable(Of TKRecord)
        ' A record without an end date matches as long as it has started and is still open.
        Return GetTKRecords(ClusterCode, PropertyCode).Where(Function(record) (((record.StartDate <= TargetDate) And (record.EndDate IsNot Nothing) AndAlso (record.EndDate.Value >= TargetDate))) OrElse (((record.StartDate <= TargetDate) AndAlso record.Closed = False)))
    End Function
    Private Function GetTKRecords(ClusterCode As String, PropertyCode As String) As IQueryable(Of TKRecord)
        Return (New TKRecordPrst(DataContext)).GetAll() _
            .Where(Function(record) record.ClusterCode = ClusterCode _
                                AndAlso (record.PropertyCode = PropertyCode))

    End Function

    Private Function GetOpenedTKRecords(ClusterCode As String, PropertyCode As String) As IQueryable(Of TKRecord)
        Return GetTKRecords(ClusterCode, PropertyCode).Where(Function(Record) Record.Closed = False)
    End Function

    ''' <summary>
    ''' Only the time of day is compared, so arriving exactly at the start is not late. A shift
    ''' whose end time of day is earlier than its start never reports lateness.
    ''' </summary>
    Private Function IsEmployeeLateArrival(Shift As TKShift, InDate As DateTime, CurrentDate As DateTime) As Boolean
        'since startTime and endtime of shift include date + time
        If (InDate.TimeOfDay > Shift.StartTime.TimeOfDay AndAlso InDate.TimeOfDay < Shift.EndTime.TimeOfDay) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True only when the check-out falls after the shift start and before the adjusted
    ''' end. AdjustEndTime is written only on that path and otherwise keeps the caller's value.
    ''' </summary>
    Function IsEmployeeEarlyDepatureFloatingShift(Shift As TKShift, EmployeeNumber As String, InDate As DateTime, OutDate As DateTime, LastInDate As DateTime?, ByRef AdjustEndTime As DateTime) As Boolean
        Dim EmployeeFirstInRecord = GetEmployeeFirstInTKRecordByDate(Shift.ClusterCode, Shift.PropertyCode, EmployeeNumber, InDate)

        Dim ActualStartDate = EmployeeFirstInRecord.StartDate
        '# regularlizing actual startdate since shift starttimes and endtimes includ also dates

        Dim RelativeStartDate As Date = New Date(ActualStartDate.Year, ActualStartDate.Month, ActualStartDate.Day, Shift.StartTime.Hour, Shift.StartTime.Minute, 0)

        ' A check-in before the shift start counts from the start. For a 09:00 shift, a check-in
        ' at 08:40 becomes 09:00.
        If ActualStartDate < RelativeStartDate Then ActualStartDate = RelativeStartDate

        '# we don't consider that employee gone early if the employee have checked out
        'before the start date of the shift

        If OutDate < RelativeStartDate Then Return False

        '# adjust shift end time for overtime if any
        '# we might just pass today's date instead
        '# without adjust shift endtime we might ignore existance of early departure here
        '# if employee delayed for the whole shift day
        Dim AdjustStartDate = GetAdjustedEndDate(Shift, Nothing, ActualStartDate)

        Dim RelativeEndDate As Date = New Date(AdjustStartDate.Year, AdjustStartDate.Month, AdjustStartDate.Day, Shift.EndTime.Hour, Shift.EndTime.Minute, 0)

        '# we don't consider that employee gone early if the employee have checked out
        'after the end date of the shift
        If OutDate > RelativeEndDate Then Return False

        '-- if employee checked out before shift end, 
        '-- and there is no employee in record after employee checked ou
        '-- then mark employee as early departure
        If OutDate < AdjustStartDate Then

            Dim LastOutDate As DateTime = Nothing

            ' LastOutDate is DateTime.MinValue. If LastInDate is Nothing, the comparison yields
            ' Nothing and the block is skipped, as it also is for MinValue.
            If LastInDate <> LastOutDate Then


                Dim RealtiveStartDate As Date = New Date(AdjustStartDate.Year, AdjustStartDate.Month, AdjustStartDate.Day, Shift.EndTime.Hour, Shift.EndTime.Minute, 0)


                ' A check-in before the shift end, after leaving, means the departure is not
                ' counted as early.
                If LastInDate < RealtiveStartDate Then
                    Return False
                End If

            End If

            ' AdjustEndTime gets the earlier of the adjusted end and the shift end on that day.
            If AdjustStartDate > RelativeEndDate Then

                AdjustEndTime = RelativeEndDate

            Else

                AdjustEndTime = AdjustStartDate

            End If

            Return True

        End If

        Return False

    End Function

    Private Function GetEmployeeFirstInTKRecordByDate(ClusterCode As String, PropertyCode As String, Employeenumber As String, TargetDate As Date) As TKRecord
        ' Truncating to midnight takes the day's earliest record, even one before InDate.
        TargetDate = TargetDate.Date
        Return GetTKRecords(ClusterCode, PropertyCode) _
            .Where(Function(record) record.EmployeeNumber = Employeenumber _
                        AndAlso record.StartDate >= TargetDate) _
            .OrderBy(Function(x) x.StartDate).FirstOrDefault()

    End Function

#End Region

#Region "Fixed Shift"



#End Region

#Region "Floating Shift"


#End Region

End Class
End Namespace
