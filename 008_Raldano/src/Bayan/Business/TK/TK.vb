' Part of a time-keeping business class that builds each employee's daily sheet rows, numbers
' postings per cluster, looks up single employees and tests default off days.
' PopulateDailySheetByEmployee walks a date range one day per call, adding sheets to the
' employee's TKDailySheets collection and saving only from the call for the last day when asked.
' GetNewTKPostingID derives its number from the cluster-filtered query that GetTKPosting returns.
' All lookups go through persistence classes built over the shared DataContext from the base
' class.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Business.Lists
Imports Raldano.Core.Framework.BusinessLogic
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.SqlClient

Namespace Bayan.Business.TK

    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

#Region "Employee Daily Sheet"

#Region "Populate Daily Sheet"

        ''' <summary>
        ''' Each call handles the day in StartDate and then calls itself for the next day, so a
        ''' range of N days makes N nested calls. SaveChanges runs once, in the innermost call, and
        ''' only when Commmit is True.
        ''' </summary>
        Public Sub PopulateDailySheetByEmployee(Employee As Entities.Employee, OffDays As List(Of Date), StartDate As Date, EndDate As Date, MonthlyAutoCredit As Boolean, OffdayVacationTypeCode As String, EmployeeVacations As System.Linq.IQueryable(Of Entities.EmployeeVacation), Commmit As Boolean) Implements Interfaces.TK.ITK.PopulateDailySheetByEmployee


            ' Days before the employee's start date get no sheet, but the recursion below still
            ' moves on to the next day.
            If Employee.StartDate <= StartDate Then

                Dim DailySheet As New Entities.TKDailySheet
                DailySheet.ClusterCode = Employee.ClusterCode
                DailySheet.PropertyCode = Employee.PropertyCode
                DailySheet.EmployeeNumber = Employee.EmployeeNumber
                DailySheet.TKDate = StartDate
                DailySheet.ShiftCode = Employee.DefaultShiftCode
                DailySheet.ScheduledHours = Employee.TKShift.WorkingHours

                ' Off days are matched on the date alone, so a time part in either value does not
                ' matter here.
                If OffDays.Any(Function(i) i.Date = StartDate.Date) Then

                    ' A termination date equal to the default Date value counts as no termination.
                    ' A terminated employee gets the off-day code only for days strictly before
                    ' the termination date; an off day on the termination date itself stays blank.
                    If Employee.TerminationDate IsNot Nothing AndAlso Employee.TerminationDate <> New Date Then
                        If Employee.TerminationDate > StartDate Then
                            DailySheet.ScheduledVacationTypeCode = OffdayVacationTypeCode
                            ' Without MonthlyAutoCredit only the scheduled code is set, and the
                            ' actual vacation code is left empty.
                            If MonthlyAutoCredit Then
                                DailySheet.VacationTypeCode = OffdayVacationTypeCode
                            End If
                        End If
                    Else
                        DailySheet.ScheduledVacationTypeCode = OffdayVacationTypeCode
                        If MonthlyAutoCredit Then
                            DailySheet.VacationTypeCode = OffdayVacationTypeCode
                        End If
                    End If

                End If

                ' Both bounds are inclusive and compare against StartDate with its time part.
                ' SingleOrDefault throws if two of the employee's vacations cover the same day.
                Dim EmployeeVacation As Entities.EmployeeVacation = (From x In EmployeeVacations Where x.StartDate <= StartDate AndAlso x.EndDate >= StartDate).SingleOrDefault

                ' A vacation replaces any off-day VacationTypeCode set above and marks the day
                ' approved and posted, while ScheduledVacationTypeCode keeps the off-day value.
                If EmployeeVacation IsNot Nothing Then
                    DailySheet.VacationTypeCode = EmployeeVacation.VacationTypeCode
                    DailySheet.Approved = True
                    DailySheet.Posted = True
                End If

                ' A day is added only when the employee's sheets do not hold it yet. The check looks
                ' at sheets already in the collection, including those added earlier in this run.
                If Not Employee.TKDailySheets.Any(Function(i) i.TKDate.Date = DailySheet.TKDate.Date) Then
                    Employee.TKDailySheets.Add(DailySheet)
                End If

            End If

            ' Recursion stops once StartDate is no longer before EndDate; if StartDate starts
            ' after EndDate, only that single day is processed before the save.
            If StartDate < EndDate Then

                StartDate = DateAdd(DateInterval.Day, 1, StartDate)
                PopulateDailySheetByEmployee(Employee, OffDays, StartDate, EndDate, MonthlyAutoCredit, OffdayVacationTypeCode, EmployeeVacations, Commmit)

            Else

                If Commmit Then
                    SaveChanges()
                End If

            End If


        End Sub

#End Region

#End Region

#Region "Employee Posting"

        ''' <summary>
        ''' Returns a deferred query; nothing is read until the caller enumerates it.
        ''' </summary>
        Function GetTKPosting(ClusterCode As String) As IQueryable(Of Entities.TKPosting) Implements Interfaces.TK.ITK.GetTKPosting

            Dim PostingDAL As New TKPostingPrst(MyBase.DataContext)
            Dim PostingList = PostingDAL.GetAll

            Dim PostingListFiltered = From Posting In PostingList Where Posting.ClusterCode = ClusterCode

            Return PostingListFiltered

        End Function

        ''' <summary>
        ''' The next ID is one above the highest existing ID in the cluster, or 1 when the cluster
        ''' has none; for example existing IDs 3 and 7 give 8.
        ''' </summary>
        Public Function GetNewTKPostingID(ClusterCode As String) As Integer Implements Interfaces.TK.ITK.GetNewTKPostingID

            Dim LastPostingID = GetTKPosting(ClusterCode).Select(Function(Record) Record.TKPostingID)

            If LastPostingID.Count = 0 Then
                Return 1
            Else
                Return LastPostingID.Max() + 1
            End If

        End Function

#End Region

#Region "Employee Profile"

#Region "Attendance Details Tab"

        Public Function GetEmployeeProfileAttendanceDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Extensions.Views.Attendance.EmployeeProfile.AttendanceDetails Implements Interfaces.TK.ITK.GetEmployeeProfileAttendanceDetailsView

            Return Nothing

        End Function

        Public Sub UpdateEmployeeProfileAttendanceDetailsWithHRModule(EmployeeAttendanceDetails As Extensions.Views.Attendance.EmployeeProfile.AttendanceDetails, UserID As Integer) Implements Interfaces.TK.ITK.UpdateEmployeeProfileAttendanceDetailsWithHRModule

        End Sub

        Public Sub UpdateEmployeeProfileAttendanceDetailsWithoutHRModule(EmployeeAttendanceDetails As Extensions.Views.Attendance.EmployeeProfile.AttendanceDetails) Implements Interfaces.TK.ITK.UpdateEmployeeProfileAttendanceDetailsWithoutHRModule

        End Sub

#Region "Helper Functions"

        ''' <summary>
        ''' The employee's own off days are checked first. The default shift's off days are used
        ''' only when OffDay1 is empty and a default shift code is set; for example OffDay1 empty,
        ''' OffDay2 Friday and a Friday target returns True before the shift is looked at. With
        ''' OffDay1 set and no match on either employee off day, the result is False and the shift
        ''' is not consulted.
        ''' </summary>
        Private Function EmployeeHasDefaultOffDay(Employee As Employee, EmployeeDefaultShift As TKShift, TargetDate As Date) As Boolean

            If Employee.OffDay1.HasValue AndAlso Employee.OffDay1.Value = TargetDate.DayOfWeek Then
                Return True
            ElseIf Employee.OffDay2.HasValue AndAlso Employee.OffDay2.Value = TargetDate.DayOfWeek Then
                Return True
            ElseIf Employee.OffDay1 Is Nothing AndAlso Not String.IsNullOrEmpty(Employee.DefaultShiftCode) Then

                ' A shift code with no matching shift record is treated as an error rather than as
                ' no off day.
                If EmployeeDefaultShift Is Nothing Then
                    Throw New Exception("Invalid default shift code.")
                End If

                If EmployeeDefaultShift.Offday1.HasValue AndAlso EmployeeDefaultShift.Offday1.Value = TargetDate.DayOfWeek Then
                    Return True
                ElseIf EmployeeDefaultShift.Offday2.HasValue AndAlso EmployeeDefaultShift.Offday2.Value = TargetDate.DayOfWeek Then
                    Return True
                End If

                Return False
            End If

            Return False

        End Function

#End Region

#End Region

#Region "Main Details Tab"

        Public Function GetEmployeeProfileMainDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Extensions.Views.Attendance.EmployeeProfile.MainDetails Implements Interfaces.TK.ITK.GetEmployeeProfileMainDetailsView

            Return Nothing

        End Function

        Public Sub InsertEmployeeProfileMainDetails(EmployeeMainDetails As Extensions.Views.Attendance.EmployeeProfile.MainDetails) Implements Interfaces.TK.ITK.InsertEmployeeProfileMainDetails

        End Sub

        Public Sub UpdateEmployeeProfileMainDetailsWithHRModule(EmployeeMainDetails As Extensions.Views.Attendance.EmployeeProfile.MainDetails, UserID As Integer) Implements Interfaces.TK.ITK.UpdateEmployeeProfileMainDetailsWithHRModule

        End Sub

        Public Sub UpdateEmployeeProfileMainDetailsWithoutHRModule(EmployeeMainDetails As Extensions.Views.Attendance.EmployeeProfile.MainDetails) Implements Interfaces.TK.ITK.UpdateEmployeeProfileMainDetailsWithoutHRModule

        End Sub


#End Region

#End Region

        ''' <summary>
        ''' All three keys must match; the result is Nothing when no employee matches, and
        ''' SingleOrDefault throws when more than one does.
        ''' </summary>
        Public Function GetEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Employee Implements Interfaces.TK.ITK.GetEmployee

            Dim EmployeeDal As New EmployeePrst(MyBase.DataContext)
            Dim EmployeeList = EmployeeDal.GetAll

            Dim FilteredEmployee = (From i In EmployeeList Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.EmployeeNumber = EmployeeNumber).SingleOrDefault
            Return FilteredEmployee

        End Function

    End Class

End Namespace
