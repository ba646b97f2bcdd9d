' Answers time-keeping questions about an employee's daily attendance sheets, and updates single
' sheet records, within one cluster and property. Off-day lookups combine the sheet entries
' returned by GetEmployeeAttendanceSheetScheduledOffDaysOnPeriod with the default off day of the
' employee's default shift. The single-date check and both credit-vacation methods are built on
' that period lookup. The overloads that take codes resolve the employee first and then delegate
' to the Employee overloads. Updates reset a record's computed hour columns and pass it to
' UpdateEmployeeAttendaceSheet with the caller's Commit flag, while the approval check only reads
' sheets.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Persistence.DBContext
Imports System.Data.Entity

Namespace Daltedex.Business.TK

    Partial Public Class TK
        Inherits Base.BusinessManagerBase
        Implements ITK

#Region "Private Declarations"


        Dim ConnStr As String
        Dim AttendenceRecordsdb As TKRecordPrst
        Dim DB As MonthlyPayrollPrst



        Dim CurrentShiftMode As Constants.ShiftMode

        Dim ShiftBeaks As List(Of TKShiftBreak)
        Dim TKShifts As List(Of TKShift)

        Dim EarllyArrivalRule As ExtraHoursRule
        Dim LateDepartureRule As ExtraHoursRule
        Dim ExtendedRule As ExtraHoursRule
        Dim AddedRule As ExtraHoursRule
        Dim PreShiftRule As ExtraHoursRule
        Dim PostShiftRule As ExtraHoursRule

        Dim CurrentProperty As [Property]

        Dim LateArrivalRule As DiscrepancyRule
        Dim EarllyDepartureRule As DiscrepancyRule
        Dim SkipsRule As DiscrepancyRule
        Dim SubtractiveRule As DiscrepancyRule

        Dim AttendenceRecords As List(Of TKRecord)
        Dim EmployeeTKRecords As List(Of TKRecord)

        Dim ClusterCode_ As String
        Dim PropertyCode_ As String
        Dim DateFrom_ As Date
        Dim DateTo_ As Date
        Dim PayMonth_ As String
        Dim EmployeeNumber_ As String
        Dim TkHours As Decimal

        Dim ExtraHoursRules As List(Of ExtraHoursRule)
        Dim DeductedHoursRules As List(Of DiscrepancyRule)
        Dim EmployeesList_ As List(Of String)

        Dim LateArrivalTolerance As Integer
        Dim EarlyDepartureTolerance As Integer
        Dim SkipsTolerance As Integer
        Dim SubtractiveTolerance As Integer
        Dim EarlyArrivalTolerance As Integer
        Dim LateDepartureTolerance As Integer
        Dim ExtendedTolerance As Integer
        Dim PreShiftTolerance As Integer
        Dim PostShiftTolerance As Integer
        Dim AddedTolerance As Integer
        Dim TkDiscrepancyRounding As Integer

#End Region


#Region "Public Properities"


        ''' <summary>
        ''' Both date bounds are inclusive and all four conditions must match. The result is an
        ''' unexecuted query on a TKDailySheetPrst built over DataContext, so it runs only when
        ''' enumerated and callers can still add filters.
        ''' </summary>
        Public Function GetTKDailySheetByPeriod(ClusterCode As String, PropertyCode As String, FromDate As Date, ToDate As Date) As IQueryable(Of TKDailySheet) Implements ITK.GetTKDailySheetByPeriod

            Dim SheetDb As New TKDailySheetPrst(DataContext)
            Return SheetDb.GetAll.Where(Function(Record) Record.ClusterCode = ClusterCode And Record.PropertyCode = PropertyCode And Record.TKDate >= FromDate And Record.TKDate <= ToDate)

        End Function

        ''' <summary>
        ''' Resolves the employee from the codes and delegates to the Employee overload.
        ''' </summary>
        Public Function GetEmployeeScheduledOffDaysOnPeriod(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PeriodStartDate As Date, PeriodEndDate As Date) As List(Of Date) Implements ITK.GetEmployeeScheduledOffDaysOnPeriod

            Dim emp = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Return GetEmployeeScheduledOffDaysOnPeriod(emp, PeriodStartDate, PeriodEndDate)

        End Function

        ''' <summary>
        ''' Walks every calendar day from PeriodStartDate to PeriodEndDate inclusive. A day is added
        ''' when the sheet has an entry for that exact TKDate, and otherwise when
        ''' EmployeeHasDefaultOffDay reports it against the default shift. The sheet query and the
        ''' shift lookup run once, before the loop, so each day only costs an in-memory scan of
        ''' tkSheet. The result is in ascending date order with no duplicates.
        ''' </summary>
        Public Function GetEmployeeScheduledOffDaysOnPeriod(Employee As Employee, PeriodStartDate As Date, PeriodEndDate As Date) As List(Of Date) Implements ITK.GetEmployeeScheduledOffDaysOnPeriod

            Dim ListOfData As New List(Of Date)
            ' A reversed range yields an empty list, not Nothing, so EmployeeHasScheduledOffDay
            ' sees a count of zero and returns False.
            If PeriodStartDate > PeriodEndDate Then Return ListOfData

            'Now get TKSheet entries of the employee marked as VacationTypeCode = off
            Dim tkSheet As List(Of TKDailySheet) = GetEmployeeAttendanceSheetScheduledOffDaysOnPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PeriodStartDate, PeriodEndDate).ToList()

            'Check Default off day assigned to employee
            Dim Shift = GetST().GetShift(Employee.ClusterCode, Employee.PropertyCode, Employee.DefaultShiftCode)

            ' Days truncates partial days. From the 1st to the 3rd at midnight gives 2, so
            ' DateCounter runs 0 to 2 and covers three dates. From the 1st at 18:00 to the 3rd at
            ' 06:00 gives 1, so the 3rd is skipped.
            For DateCounter As Integer = 0 To PeriodEndDate.Subtract(PeriodStartDate).Days

                Dim CurrentDate As Date = PeriodStartDate.AddDays(DateCounter)

                ' Equality compares the full Date value, so a sheet TKDate only matches when its
                ' time part equals that of PeriodStartDate.
                If tkSheet.Where(Function(TKRecord) TKRecord.TKDate = CurrentDate).Count > 0 Then
                    ListOfData.Add(CurrentDate)
                Else
                    If EmployeeHasDefaultOffDay(Employee, Shift, CurrentDate) Then
                        ListOfData.Add(CurrentDate)
                    End If
                End If
            Next

            Return ListOfData

        End Function

        Public Function EmployeeHasScheduledOffDay(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date) As Boolean Implements ITK.EmployeeHasScheduledOffDay

            Dim emp = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Return EmployeeHasScheduledOffDay(emp, TargetDate)

        End Function

        ''' <summary>
        ''' Reuses the period lookup with a one-day window, so a day counts as off when either the
        ''' sheet marks it or the default shift does.
        ''' </summary>
        Public Function EmployeeHasScheduledOffDay(Employee As Employee, TargetDate As Date) As Boolean Implements ITK.EmployeeHasScheduledOffDay

            Dim Result = GetEmployeeScheduledOffDaysOnPeriod(Employee, TargetDate, TargetDate)
            If Result IsNot Nothing AndAlso Result.Count > 0 Then Return True
            Return False

        End Function

        ''' <summary>
        ''' Resolves the employee from the codes and delegates to the Employee overload.
        ''' </summary>
        Public Function GetEmployeeScheduledShift(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date) As TKShift Implements ITK.GetEmployeeScheduledShift

            Dim emp = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Return GetEmployeeScheduledShift(emp, TargetDate)

        End Function

        ''' <summary>
        ''' Does nothing when the employee has no sheet for TargetDate; no record is created. Every
        ''' computed hours column is cleared, whichever code is given.
        ''' </summary>
        Public Sub UpdateEmployeeAttendanceSheetVacationType(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date, VacationTypeCode As String, UserID As Integer, Commit As Boolean) Implements ITK.UpdateEmployeeAttendanceSheetVacationType

            Dim Record = GetEmployeeAttendanceSheetByDate(ClusterCode, PropertyCode, EmployeeNumber, TargetDate)
            If Record IsNot Nothing Then
                Record.VacationTypeCode = VacationTypeCode
                Record.ApprovedHours = Nothing
                Record.DeductedHours = Nothing
                Record.ExtraHours = Nothing
                Record.LateArrivalHours = Nothing
                Record.SkipHours = Nothing
                Record.EarlyDepartureHours = Nothing
                Record.EarlyArrivalHours = Nothing
                Record.ExtendedHours = Nothing
                Record.LateDepartureHours = Nothing
                Record.PreshiftHours = Nothing
                Record.PostshiftHours = Nothing
                ' A blank or whitespace code reverts the record to unapproved and unposted, but
                ' the code itself is still stored as passed, so whitespace is kept. Any other code
                ' marks the record as added by HR, approved by UserID and posted.
                If String.IsNullOrWhiteSpace(VacationTypeCode) Then
                    Record.VacationAddedByHR = False
                    Record.Approved = False
                    Record.ApprovedBy = Nothing
                    Record.ApprovedOn = Nothing
                    Record.Posted = False
                Else
                    Record.VacationAddedByHR = True
                    Record.Approved = True
                    Record.ApprovedBy = UserID
                    ' This stores the moment of approval, not the attendance date.
                    Record.ApprovedOn = Now
                    Record.Posted = True
                End If
                UpdateEmployeeAttendaceSheet(Record, Commit)
            End If
        End Sub

        ''' <summary>
        ''' Only acts when TargetDate is a public holiday or a scheduled off day for the employee;
        ''' otherwise nothing changes. The pay month is the one returned for TargetDate in that
        ''' cluster and property, and the sheet properties are then set for that single day.
        ''' </summary>
        Public Sub UpdateEmployeeAttendanceSheetForAddingCreditVacationOnOffDay(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date, Commit As Boolean) Implements ITK.UpdateEmployeeAttendanceSheetForAddingCreditVacationOnOffDay
            Dim HasPublicHoliday As Boolean = False
            Dim HasScheduledOffDay As Boolean = False

            If PublicHolidayExists(ClusterCode, PropertyCode, TargetDate) Then HasPublicHoliday = True
            If EmployeeHasScheduledOffDay(ClusterCode, PropertyCode, EmployeeNumber, TargetDate) Then HasScheduledOffDay = True
            If HasPublicHoliday Or HasScheduledOffDay Then
                Dim payMonth = GetST().GetFakePayrollMonth(ClusterCode, PropertyCode, TargetDate).PayMonth
                SetAttendenceSheetProperities(ClusterCode, PropertyCode, payMonth, TargetDate, TargetDate, EmployeeNumber, Nothing, False)
            End If
        End Sub

        Public Sub UpdateEmployeeAttendanceSheetForDeleteingCreditVacationOnOffDay(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date, Commit As Boolean) Implements ITK.UpdateEmployeeAttendanceSheetForDeleteingCreditVacationOnOffDay
            Dim HasPublicHoliday As Boolean = False
            Dim HasScheduledOffDay As Boolean = False

            If PublicHolidayExists(ClusterCode, PropertyCode, TargetDate) Then HasPublicHoliday = True
            If EmployeeHasScheduledOffDay(ClusterCode, PropertyCode, EmployeeNumber, TargetDate) Then HasScheduledOffDay = True
            If HasPublicHoliday Or HasScheduledOffDay Then

                ' Approved or posted records are left untouched, and a missing record also ends
                ' without changes.
                Dim record = GetTKDailySheet(ClusterCode, PropertyCode, EmployeeNumber, TargetDate)
                If record IsNot Nothing Then
                    If record.Approved = False AndAlso record.Posted = False Then
                        'Ok lets go
                    Else
                        Exit Sub
                    End If
                End If

                If record IsNot Nothing Then
                    record.LateArrivalHours = Nothing
                    record.SkipHours = Nothing
                    record.EarlyDepartureHours = Nothing
                    record.EarlyArrivalHours = Nothing
                    record.ExtendedHours = Nothing
                    record.LateDepartureHours = Nothing
                    record.ExtraHours = Nothing
                    record.DeductedHours = Nothing
                    ' ExtraHours ends up equal to ApprovedHours, so ApprovedHours 8 leaves
                    ' ExtraHours 8 and DeductedHours Nothing. Unlike the vacation-type update,
                    ' ApprovedHours and the approval flags keep their values.
                    record.ExtraHours = record.ApprovedHours

                    UpdateEmployeeAttendaceSheet(record, Commit)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns the first of the employee's sheets whose TKDate equals TargetDate exactly, or
        ''' Nothing when there is none.
        ''' </summary>
        Public Function GetEmployeeAttendanceSheetByDate(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date) As TKDailySheet Implements ITK.GetEmployeeAttendanceSheetByDate
            Return GetEmployeeAttendanceSheet(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(DailySheet) DailySheet.TKDate = TargetDate).FirstOrDefault
        End Function

        Public Function AttendancePeriodIsApproved(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, EndDate As Date) As Boolean Implements ITK.AttendancePeriodIsApproved
            ' True as soon as any single day in the inclusive range is approved or posted, so it
            ' does not require every day to be. A range with no matching sheets returns False.
            Dim DailySheets = GetEmployeeAttendanceSheet(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(DailySheet) DailySheet.TKDate >= StartDate AndAlso DailySheet.TKDate <= EndDate AndAlso (CType(DailySheet.Approved, Boolean) = True OrElse CType(DailySheet.Posted, Boolean) = True)).FirstOrDefault

            If DailySheets IsNot Nothing Then Return True
            Return False
        End Function
#End Region

    End Class

End Namespace
