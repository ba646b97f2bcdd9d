Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Bayan.EntityFramework


Namespace Bayan.Business.TK


    Partial Public Class TK
        Inherits Base.BusinessManagerBase
        Implements ITK

#Region "Method"

        ''' <summary>
        ''' Deletes one attendance record matched on cluster, property, employee, transaction type
        ''' and exact start time. If no record matches, nothing happens. Deletion is refused when
        ''' the record is a door-access type or its daily sheet is approved or posted. Commit is
        ''' passed unchanged to the persistence delete.
        ''' </summary>
        Private Sub DeleteTkAttendenceRecord(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TransTypeCode As String, ByVal StartDate As Date, ByVal Commit As Boolean)

            Dim TKDailySheet As TKDailySheet
            Dim TKRecordMngr = New TKRecordPrst(DataContext)
            ' SingleOrDefault gives Nothing when no record matches and throws if more than one
            ' record shares these key fields.
            Dim TKRecord = (From i In TKRecordMngr.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.EmployeeNumber = EmployeeNumber AndAlso i.TransTypeCode = TransTypeCode AndAlso i.StartDate = StartDate).SingleOrDefault

            If TKRecord Is Nothing Then
                'The TKRecord is not existed
            Else
                ' This runs before the type and sheet checks and uses the stored record's start
                ' and end dates.
                RecordUpdatedinClosedMonth(ClusterCode, PropertyCode, TKRecord.StartDate, TKRecord.EndDate)
                ' Both sides are lower-cased, so "c" and "e" are refused as well as "C" and "E".
                If TKRecord.TransTypeCode.ToLower = "C".ToString.ToLower OrElse TKRecord.TransTypeCode.ToLower = "E".ToString.ToLower Then
                    Throw New TKRecordCantDeleteAccessDoors
                End If
                'Here we have to get start and end time of current shift for this employee and set it as start date for tkdailysheet
                Dim TKDailySheetMngr = New TKDailySheetPrst(DataContext)
                ' The employee's current shift decides which daily-sheet date the record belongs
                ' to.
                Dim EmployeeRecord = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
                Dim CurrentShift = EmployeeRecord.TKShift
                Dim CurrentShiftStartTime = CurrentShift.StartTime.TimeOfDay
                Dim CurrentShicftEndTime = CurrentShift.EndTime.TimeOfDay

                Dim TKDate As Date = StartDate.Date
                ' Start and end on different days means the shift crosses midnight. For example,
                ' take a 22:00–06:00 shift with 8 ShiftHours. A record at 02:00 on the 10th falls
                ' in the window from 22:00 on the 9th to 06:00 on the 10th, so TKDate becomes the
                ' 9th. A record at 23:00 on the 10th falls outside that window and keeps the 10th.
                If Not CurrentShift.StartTime.Day = CurrentShift.EndTime.Day Then
                    ' TimeOfDay is never below zero, so every record on a midnight-crossing shift
                    ' reaches the window check.
                    If StartDate.TimeOfDay >= New TimeSpan(0, 0, 0) Then
                        Dim ExpectedTKDate = StartDate.Date.AddDays(-1).AddHours(CurrentShiftStartTime.Hours).AddMinutes(CurrentShiftStartTime.Minutes).AddSeconds(CurrentShiftStartTime.Seconds)
                        Dim ExpectedShiftDateEndTime = ExpectedTKDate.AddHours(CurrentShift.ShiftHours)
                        If StartDate >= ExpectedTKDate AndAlso StartDate < ExpectedShiftDateEndTime Then
                            TKDate = ExpectedTKDate.Date
                        End If
                    End If
                End If


                Dim TKDailySheets = From r In TKDailySheetMngr.GetAll Where r.ClusterCode = TKRecord.ClusterCode AndAlso r.PropertyCode = TKRecord.PropertyCode AndAlso r.EmployeeNumber = TKRecord.EmployeeNumber AndAlso r.TKDate = TKDate
                ' Only an approved or posted sheet blocks deletion. Two such sheets for the same
                ' date make SingleOrDefault throw.
                TKDailySheet = (From i In TKDailySheets Where i.Approved = True Or i.Posted = True).SingleOrDefault
                If TKDailySheet IsNot Nothing Then
                    Dim DeleteException As DeletingTKRecordIsApprovedInTKDialySheetException
                    Dim ExceptionKeyWords As New List(Of ExceptionKeyWord)

                    ExceptionKeyWords.Add(New ExceptionKeyWord(TKRecord.Employee.EmployeeFullName & "," & TKRecord.TKTransType.TransTypeName & "," & TKRecord.StartDate))
                    ' Both flags are tested together first, so the message names the most complete
                    ' state.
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


                    ' The identifying keyword is always added above, so the exception is thrown
                    ' whenever a blocking sheet was found.
                    If Not (ExceptionKeyWords.Count = 0) Then
                        DeleteException = New DeletingTKRecordIsApprovedInTKDialySheetException
                        DeleteException.ExceptionKeyWords = ExceptionKeyWords
                        Throw DeleteException
                    End If

                Else
                    TKRecordMngr.Delete(TKRecord, Commit)
                    ' The same shift-adjusted date is used as both range ends, so a night-shift
                    ' record refreshes the sheet for the day its shift began.
                    SetAttendenceSheetProperities(TKRecord.ClusterCode, TKRecord.PropertyCode, "", TKDate, TKDate, TKRecord.EmployeeNumber, Nothing, True)

                End If
            End If


        End Sub


#End Region

    End Class

End Namespace
