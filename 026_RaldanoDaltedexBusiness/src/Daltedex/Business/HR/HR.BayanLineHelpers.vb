' The Daltedex HR's helpers that the other Daltedex HR files call and do not hold, following
' the Bayan line's members of the same names in Daltedex's types: the Bayan files of part 014
' or the Bayan business project's own files (025), as named above each member. Where the Bayan member
' reads columns or setup members the Daltedex schema does not have, it is written in Daltedex's
' terms; this file is edited by hand.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Base
Imports System.Data.Entity
Imports System.Transactions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Core
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Interfaces.ST
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Daltedex.Entities.Extensions.SystemViews.Rights

Namespace Daltedex.Business.HR

    Partial Public Class HR

        ' GetEmployeeDependantMainDetailsViewByPropertyCode: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.BirthdayAndDocumentExpiryEvents.vb).
        Private Function GetEmployeeDependantMainDetailsViewByPropertyCode(ClusterCode As String, PropertyCode As String) As List(Of DependantMainDetails)


            ' Passing False leaves archived employees out here, and the query below also filters
            ' on Not E.Employee.Archived, so a dependant is listed only when its owning employee
            ' is not archived.
            Dim Employee = GetEmployees(ClusterCode, PropertyCode, False)

            ' Dependants are flattened from each employee's EmployeeDependants collection and kept
            ' only when their own ClusterCode and PropertyCode match the arguments. Each becomes a
            ' DependantMainDetails with the keys, the dependant number (in the DependatNumber
            ' property as named) and BirthDate, and ToList runs the query at once, so the caller
            ' gets a finished list.
            Return (From E In Employee.SelectMany(Function(x) x.EmployeeDependants) Where E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode And Not (E.Employee.Archived) Select New DependantMainDetails With {.ClusterCode = E.ClusterCode, .PropertyCode = E.PropertyCode, .EmployeeNumber = E.EmployeeNumber, .DependatNumber = E.DependantNumber, .BirthDate = E.BirthDate}).ToList

        End Function


        ' GetEmployeeDependantOfficialDocument: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.DependantOfficialDocuments.vb).
        ''' <summary>
        ''' Returns Nothing when no document matches, and throws if more than one does.
        ''' </summary>
        Private Function GetEmployeeDependantOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DocumentTypeCode As String, DependantNumber As Integer) As EmployeeDependantOfficialDocument
            ' GetEmployeeDependantOfficialDocuments supplies the employee and dependant filters;
            ' the type filter below is added to the same IQueryable, so nothing is read until
            ' SingleOrDefault runs.
            Dim Documents As IQueryable(Of EmployeeDependantOfficialDocument) = GetEmployeeDependantOfficialDocuments(ClusterCode, PropertyCode, EmployeeNumber, DependantNumber)
            Dim Result As IQueryable(Of EmployeeDependantOfficialDocument) = Documents.Where(Function(D) D.DocumentTypeCode = DocumentTypeCode)
            Return Result.SingleOrDefault()
        End Function


        ' GetEmployeeOfficialDocument: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.DependantOfficialDocuments.vb).
        Private Function GetEmployeeOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DocumentTypeCode As String) As EmployeeOfficialDocument
            ' Same pattern at employee level, built on the query that GetEmployeeOfficialDocuments
            ' returns at the end of this file; the type filter narrows it to the one document
            ' expected.
            Dim Documents As IQueryable(Of EmployeeOfficialDocument) = GetEmployeeOfficialDocuments(ClusterCode, PropertyCode, EmployeeNumber)
            Dim Result As IQueryable(Of EmployeeOfficialDocument) = Documents.Where(Function(D) D.DocumentTypeCode = DocumentTypeCode)
            Return Result.SingleOrDefault()
        End Function


        ' GetEmployeePreviousGradeMovementwithinCurrentWorkInterval: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.MovementAllowancesBonusAndMaritalState.vb).
    ''' <summary>
    ''' Returns the other grade movement with the latest StartDate in the employee's current work
    ''' interval, or Nothing if there is none. The given movement's own StartDate is not compared,
    ''' so a later-dated movement can be returned.
    ''' </summary>
    Private Function GetEmployeePreviousGradeMovementwithinCurrentWorkInterval(ByVal Employee As Employee, ByVal EmployeeMovementGrade As EmployeeMovementGrade) As EmployeeMovementGrade


        ' The current work interval is taken as everything from Employee.StartDate on, so grade
        ' movements that start before it are dropped. Movements without a grade part and the
        ' movement with the given MovementID are dropped too. Example: the employee starts in
        ' month 10, grade movements start in months 4, 12 and 15, and the given one is 15; month 4
        ' is outside the interval and 15 is the given movement, so 12 is returned.
        Dim Movement = From GradeMovement In GetEmployeeMovements(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
                       Where GradeMovement.EmployeeMovementGrade IsNot Nothing AndAlso _
                       GradeMovement.EmployeeMovementGrade.MovementID <> EmployeeMovementGrade.MovementID AndAlso
                       GradeMovement.EmployeeMovementGrade.StartDate >= Employee.StartDate
                        Order By GradeMovement.EmployeeMovementGrade.StartDate Descending

        Dim PreviousGradeMovement As EmployeeMovement
        ' With descending StartDate order the first row is the latest remaining movement;
        ' FirstOrDefault gives Nothing when no movement passes the filter.
        PreviousGradeMovement = Movement.FirstOrDefault
        ' Only the grade part is returned, not the EmployeeMovement that holds it.
        If PreviousGradeMovement IsNot Nothing Then Return PreviousGradeMovement.EmployeeMovementGrade
        Return Nothing
    End Function


        ' GetEmployeeVacationsForAttendanceSheetRetract: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HRManager.vb).
        ''' <summary>
        ''' Selects unposted, user-entered ordinary entries with AddedByTK true whose range holds
        ''' RetractDate at either end. For example, an entry from the 1st to the 5th matches a
        ''' retract date of the 1st or the 5th. A null result of the test counts as False, so such
        ''' entries are left out.
        ''' </summary>
        Private Function GetEmployeeVacationsForAttendanceSheetRetract(ByVal Employee As Employee, ByVal RetractDate As Date) As List(Of EmployeeVacation)


            ' EndDate is nullable, so for an entry without one the date comparison yields Nothing,
            ' and If(..., False) turns that into False. The test is inclusive and covers every day
            ' of the range: an entry from the 1st to the 5th matches retract dates of the 1st, 3rd
            ' or 5th, but not the 6th. System-added and posted entries are never picked.
            Return GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) _
                .Where(Function(EV) If(EV.AddedBySystem = False _
                       AndAlso EV.Posted = False _
                       AndAlso EV.AdjustmentFlag = "N" _
                       AndAlso RetractDate >= EV.StartDate _
                       AndAlso RetractDate <= EV.EndDate _
                       And EV.AddedByTK = True, False)) _
                        .ToList

        End Function


        ' GetEmployeeVacationsForCreditSheetRetract: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HRManager.vb).
        ''' <summary>
        ''' Same as the HR case, but picks credit ("D") entries instead of ordinary ones.
        ''' </summary>
        Private Function GetEmployeeVacationsForCreditSheetRetract(ByVal Employee As Employee, ByVal RetractDate As Date) As List(Of EmployeeVacation)


            ' Differs from the ordinary cases only in the flag pair, AdjustmentFlag "D" with
            ' AddedByTK False; an unposted, user-entered credit whose inclusive range covers
            ' RetractDate is returned.
            Return GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) _
                .Where(Function(EV) If(EV.AddedBySystem = False _
                       AndAlso EV.Posted = False _
                       AndAlso EV.AdjustmentFlag = "D" _
                       AndAlso RetractDate >= EV.StartDate _
                       AndAlso RetractDate <= EV.EndDate _
                       And EV.AddedByTK = False, False)) _
                        .ToList

        End Function


        ' GetEmployeeVacationsForHRSheetRetract: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HRManager.vb).
        ''' <summary>
        ''' Same test as the attendance case, but with AddedByTK false.
        ''' </summary>
        Private Function GetEmployeeVacationsForHRSheetRetract(ByVal Employee As Employee, ByVal RetractDate As Date) As List(Of EmployeeVacation)


            ' With the two methods above, this splits unposted user entries three ways: ordinary
            ' entries from attendance (N, AddedByTK True), ordinary entries from HR (N, AddedByTK
            ' False) and credits (D, AddedByTK False).
            Return GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) _
                .Where(Function(EV) If(EV.AddedBySystem = False _
                       AndAlso EV.Posted = False _
                       AndAlso EV.AdjustmentFlag = "N" _
                       AndAlso RetractDate >= EV.StartDate _
                       AndAlso RetractDate <= EV.EndDate _
                       And EV.AddedByTK = False, False)) _
                        .ToList

        End Function


        ' GetEmployeesByEmployeeTypeCode: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.EmployeeHelpers.vb).
        ''' <summary>
        ''' Gets employees by employee type
        ''' </summary>
        ''' <param name="ClusterCode">Cluster code of the employee</param>
        ''' <param name="PropertyCode">Property code of the employee</param>
        ''' <param name="EmployeeTypeCode">employee type code mnemonic</param>
        ''' <param name="IncludeArchived">Include archived (True/False)</param>
        ''' <returns>Employees list</returns>
        ''' <remarks></remarks>
        Private Function GetEmployeesByEmployeeTypeCode(ClusterCode As String, PropertyCode As String, EmployeeTypeCode As String, IncludeArchived As Boolean) As System.Linq.IQueryable(Of Entities.Employee)

            ' IncludeArchived is passed straight to GetEmployees, which applies it.
            Dim EmployeesQry = GetEmployees(ClusterCode, PropertyCode, IncludeArchived)

            ' The type filter is added to the employee query but does not run here.
            Dim EmployeesByEmployeeTypeCodeQry = From E In EmployeesQry
                                                 Where E.EmployeeTypeCode = EmployeeTypeCode


            ' Returned as an IQueryable, so callers can add more filters or projections before it
            ' runs.
            Return EmployeesByEmployeeTypeCodeQry


        End Function


        ' GetEventDetails: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.BirthdayAndDocumentExpiryEvents.vb).
        ''' <summary>
        ''' TagNameArray and ValueArray are paired by index, so ValueArray must be at least as long.
        ''' Empty arrays give "&lt;EventDetails&gt;&lt;/EventDetails&gt;".
        ''' </summary>
        Private Function GetEventDetails(TagNameArray As String(), ValueArray As String()) As String
            ' Starts as Nothing; VB string concatenation treats Nothing as an empty string, so the
            ' first += works without setting it to "" first.
            Dim EventDetailsStr As String = Nothing
            Dim EventDetailsStrMin As String = "<EventDetails>"
            Dim EventDetailsStrMax As String = "</EventDetails>"
            ' Only TagNameArray sets the loop bound; a shorter ValueArray throws
            ' IndexOutOfRangeException at the first missing index.
            For i As Integer = 0 To TagNameArray.Count - 1
                ' Each pair becomes one element, with the name as its tag and the value inserted
                ' as given. Example: tags {"Name","Date"} with values {"A","B"} give
                ' "<Name>A</Name><Date>B</Date>".
                EventDetailsStr += String.Format("<{0}>{1}</{0}>", TagNameArray(i), ValueArray(i))
            Next
            ' The wrapper goes around the loop's output, so the example above becomes
            ' "<EventDetails><Name>A</Name><Date>B</Date></EventDetails>".
            EventDetailsStr = EventDetailsStrMin & EventDetailsStr & EventDetailsStrMax
            Return EventDetailsStr
        End Function


        ' GetPayMonthForBeforebalance: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HRManager.InsertAndValidateVacation.vb).
        Private Function GetPayMonthForBeforebalance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date) As PayrollMonth
            ' Among the property's payroll months that end strictly before StartDate, the one with
            ' the latest StartDate is picked, so a date inside a month returns the month before
            ' it. A month ending the day before StartDate counts; a month ending on StartDate does
            ' not. Nothing is returned when there is no earlier month.
            Dim currentPayrollMonth = (From paymonth As PayrollMonth In (New PayrollMonthPrst(DataContext)).GetAll Where paymonth.ClusterCode = ClusterCode AndAlso paymonth.PropertyCode = PropertyCode AndAlso paymonth.EndDate < StartDate).OrderByDescending(Function(x) x.StartDate).FirstOrDefault


            Return currentPayrollMonth
        End Function


        ' InsertEmployeeDependant: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.HR.vb).
    Private Sub InsertEmployeeDependant(EmployeeDependant As EmployeeDependant, UserID As Integer, Commit As Boolean)

        ' Validation runs before the persistence object is created, so a dependant that fails it
        ' never reaches Insert.
        ValidateInsertEmployeeDependant(EmployeeDependant, UserID)

        Dim EmployeeDependantPrst As New Persistence.DBContext.EmployeeDependantPrst(DataContext)
        ' Commit is passed through as given; with False, the insert waits for a later save on the
        ' same DataContext.
        EmployeeDependantPrst.Insert(EmployeeDependant, Commit)

    End Sub


        ' InsertVacation: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HRManager.InsertAndValidateVacation.vb).
        Private Sub InsertVacation(ByVal EmployeeVacation As EmployeeVacation, ByVal UserID As Integer?, ByVal Commit As Boolean)

            Dim empVacationPrst = New EmployeeVacationPrst(DataContext)

            ' The entry is inserted before any attendance sheet is touched, with the same Commit
            ' flag that the first sheet update below receives.
            empVacationPrst.Insert(EmployeeVacation, Commit)
            Dim DaysNumber As Integer
            Dim AttendanceSheetDay As Date

            ' System-added entries are only inserted; the per-day attendance updates below run
            ' only for user entries.
            If (Not EmployeeVacation.AddedBySystem) Then

                ' DateDiff gives the days between the two dates, so the loop from 0 to DaysNumber
                ' visits every day inclusively: an entry from the 3rd to the 5th has DaysNumber 2
                ' and updates the 3rd, 4th and 5th. EndDate must have a value, since .Value is
                ' read.
                DaysNumber = DateDiff(DateInterval.Day, EmployeeVacation.StartDate.Date, EmployeeVacation.EndDate.Value)

                For intI = 0 To DaysNumber

                    ' Ordinary entries write their vacation type into each day's attendance sheet;
                    ' entries flagged AddedByTK are skipped.
                    If (EmployeeVacation.AdjustmentFlag = "N" AndAlso Not EmployeeVacation.AddedByTK) Then


                        GetTK.UpdateEmployeeAttendanceSheetVacationType(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, DateAdd(DateInterval.Day, intI, EmployeeVacation.StartDate.Date), EmployeeVacation.VacationTypeCode, UserID, Commit)

                    End If

                    ' Credit entries ("D") update each day only when Credit is True, so a "D"
                    ' entry with Credit False is inserted with no sheet change. Because "N" and
                    ' "D" exclude each other, an entry reaches at most one of the two branches.
                    If (EmployeeVacation.AdjustmentFlag = "D" And EmployeeVacation.Credit) Then

                        ' This call gets neither UserID nor Commit, unlike the call for ordinary
                        ' entries above.
                        GetTK.UpdateEmployeeAttendanceSheetForAddingCreditVacationOnOffDay(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, DateAdd(DateInterval.Day, intI, EmployeeVacation.StartDate.Date), False)

                    End If

                Next

            End If

        End Sub


        ' IsFutureTransaction: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.VacationPeriods.vb).
    Private Function IsFutureTransaction(ClusterCode As String, PropertyCode As String, TransactionDate As Date, CurrentDate As Date) As Boolean
        'Check if the future transaction is allowed in this property or not
        Dim _PreventWorkingOnNextMonthAttendance As Boolean = GetST().GetProperty(ClusterCode, PropertyCode).AttendanceSetup.PreventWorkingOnNextMonthAttendance

        ' With the property setting off, no date counts as future and the method returns False.
        If _PreventWorkingOnNextMonthAttendance Then
            ' Only the date parts are compared, so a later time on the same day is not future.
            ' Example: with CurrentDate on the 10th, a TransactionDate on the 11th returns True
            ' and one on the 10th, at any time, returns False.
            If TransactionDate.Date > CurrentDate.Date Then
                Return True
            End If
        End If

        Return False
    End Function


        ' SplitVacations: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.SplitVacations.vb).
    Private Function SplitVacations(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String,
    pmVacationTypeCode As String, pmVacationStartDate As Date, pmVacationEndDate As Date,
    AdjustmentFlag As String, pmCredit As Boolean) As List(Of EmployeeVacation)

        'נקצה טבלה זמנית בזיכרון עם מבנה זהה לטבלה בחוזה שכיר כדי להעתיק אליה נתונים
        Dim dt As New DataTable
        ' The columns hold the vacation type, the piece's inclusive StartDate and EndDate, its day
        ' count, and the stage number as a string, which the later "Stage = 'n'" filters match.
        dt.Columns.Add("VacationTypeCode", GetType(String))
        dt.Columns.Add("StartDate", GetType(Date))
        dt.Columns.Add("EndDate", GetType(Date))
        dt.Columns.Add("VacationDays", GetType(Decimal))
        dt.Columns.Add("Stage", GetType(String))

        Dim dtVacationStartDate As Date = pmVacationStartDate
        Dim dtVacationEndDate As Date = pmVacationEndDate

        'נחשב את מספר ימי החופשה לפי טווח התאריכים שהוזנו
        Dim VacationDays As Decimal = DateDiff(DateInterval.Day, dtVacationStartDate, dtVacationEndDate) + 1

        ' StartDate and EndDate keep the original range, while dtVacationStartDate and
        ' dtVacationEndDate are reused for each piece in the passes below.
        Dim StartDate As Date = dtVacationStartDate
        Dim EndDate As Date = dtVacationEndDate
        Dim dr As DataRow

        Dim NewVacationTableRow As New EmployeeVacation
        dt.TableName = "EmployeeVacation"

        'יש להשוות שנת התחלה לשנת סיום. אם זהות נוכל להמשיך כרגיל. אם לא צריך לפצל 
        'את החופשה לשנים
        Dim VacationYears As Integer = DateDiff(DateInterval.Year, dtVacationStartDate, dtVacationEndDate)
        ' Rows of every stage stay in the same table; between passes only the RowFilter on
        ' DefaultView changes, and it decides which rows each pass reads.
        dt.DefaultView.RowFilter = ""
        dr = dt.NewRow()
        dr("VacationTypeCode") = pmVacationTypeCode
        dr("StartDate") = pmVacationStartDate
        dr("EndDate") = pmVacationEndDate
        dr("VacationDays") = DateDiff(DateInterval.Day, pmVacationStartDate, pmVacationEndDate) + 1
        dr("Stage") = "0"
        dt.Rows.Add(dr)
        dt.DefaultView.RowFilter = "Stage = '0'"

        'בדיקה ששנת ההתחלה זהה לשנת הסיום
        If VacationYears <> 0 Then
            ' DateDiff by Year counts calendar-year boundaries crossed, not full years, so a range
            ' from 20 Dec to 10 Jan of the next year gives 1. Stage 1 then cuts at each year end:
            ' the first piece ends on 31 Dec, inner pieces cover whole years, and the last piece
            ' starts on 1 Jan. The example gives 20–31 Dec (12 days) and 1–10 Jan (10 days).
            For Year As Integer = 0 To VacationYears
                If Year = 0 Then
                    dr = dt.NewRow()
                    dr("VacationTypeCode") = pmVacationTypeCode
                    dr("StartDate") = dtVacationStartDate
                    dr("EndDate") = New Date(dtVacationStartDate.Year, 12, 31)
                    dr("VacationDays") = DateDiff(DateInterval.Day, dtVacationStartDate, New Date(dtVacationStartDate.Year, 12, 31)) + 1
                    dr("Stage") = "1"
                    dt.Rows.Add(dr)
                ElseIf Year = VacationYears Then
                    dr = dt.NewRow()
                    dr("VacationTypeCode") = pmVacationTypeCode
                    dr("StartDate") = New Date(dtVacationStartDate.Year + Year, 1, 1)
                    dr("EndDate") = dtVacationEndDate
                    dr("VacationDays") = DateDiff(DateInterval.Day, New Date(dtVacationStartDate.Year + Year, 1, 1),
                                                  dtVacationEndDate) + 1
                    dr("Stage") = "1"
                    dt.Rows.Add(dr)
                Else
                    dr = dt.NewRow()
                    dr("VacationTypeCode") = pmVacationTypeCode
                    dr("StartDate") = New Date(dtVacationStartDate.Year + Year, 1, 1)
                    dr("EndDate") = New Date(dtVacationStartDate.Year + Year, 12, 31)
                    dr("VacationDays") = DateDiff(DateInterval.Day, New Date(dtVacationStartDate.Year + Year, 1, 1),
                                                  New Date(dtVacationStartDate.Year + Year, 12, 31)) + 1
                    dr("Stage") = "1"
                    dt.Rows.Add(dr)
                End If
            Next
        Else
            'בחופשה שנכתבת באותה שנה נייצר רך אחד שמשלים את החופשה
            dr = dt.NewRow()
            ' A range that stays inside one calendar year goes to Stage 1 unchanged, as a single
            ' row.
            dr("VacationTypeCode") = pmVacationTypeCode
            dr("StartDate") = dtVacationStartDate
            dr("EndDate") = dtVacationEndDate
            dr("VacationDays") = DateDiff(DateInterval.Day, dtVacationStartDate, dtVacationEndDate) + 1
            dr("Stage") = "1"
            dt.Rows.Add(dr)
        End If

        ' Stage 2 cuts each Stage 1 piece at calendar month ends. The view now shows only Stage 1
        ' rows; the new rows are Stage 2 and never appear in it, and the For bound is read once,
        ' so indexes stay stable while rows are added.
        dt.DefaultView.RowFilter = "Stage = '1'"
        For Quarter As Integer = 0 To dt.DefaultView.Count - 1
            dtVacationStartDate = dt.DefaultView(Quarter)("StartDate")
            dtVacationEndDate = dt.DefaultView(Quarter)("EndDate")
            ' Month boundaries are counted the same way as years: 20 Jan to 5 Mar gives 2,
            ' producing 20–31 Jan, 1 Feb to that month's last day, and 1–5 Mar.
            Dim VacationMonths As Integer = DateDiff(DateInterval.Month, dtVacationStartDate, dtVacationEndDate)
            If VacationMonths <> 0 Then
                For Month As Integer = 0 To VacationMonths
                    If Month = 0 Then
                        dr = dt.NewRow()
                        dr("VacationTypeCode") = pmVacationTypeCode
                        dr("StartDate") = dtVacationStartDate
                        ' The month end is the first of the next month minus one day, which
                        ' follows each month's length, including February in leap years.
                        dr("EndDate") = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, New Date(dtVacationStartDate.Year, dtVacationStartDate.Month, 1)))
                        dr("VacationDays") = DateDiff(DateInterval.Day, CDate(dr("StartDate")), CDate(dr("EndDate"))) + 1
                        dr("Stage") = "2"
                        dt.Rows.Add(dr)
                    ElseIf Month = VacationMonths Then
                        dr = dt.NewRow()
                        dr("VacationTypeCode") = pmVacationTypeCode
                        ' Later pieces are offset by Month from the first of the start month, so
                        ' they always begin on the 1st.
                        dr("StartDate") = DateAdd(DateInterval.Month, Month, New Date(dtVacationStartDate.Year, dtVacationStartDate.Month, 1))
                        dr("EndDate") = dtVacationEndDate

                        dr("VacationDays") = DateDiff(DateInterval.Day, CDate(dr("StartDate")), CDate(dr("EndDate"))) + 1
                        dr("Stage") = "2"
                        dt.Rows.Add(dr)
                    Else
                        dr = dt.NewRow()
                        dr("VacationTypeCode") = pmVacationTypeCode
                        dr("StartDate") = DateAdd(DateInterval.Month, Month, New Date(dtVacationStartDate.Year, dtVacationStartDate.Month, 1))
                        dr("EndDate") = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, Month + 1, New Date(dtVacationStartDate.Year, dtVacationStartDate.Month, 1)))
                        dr("VacationDays") = DateDiff(DateInterval.Day, CDate(dr("StartDate")), CDate(dr("EndDate"))) + 1
                        dr("Stage") = "2"
                        dt.Rows.Add(dr)
                    End If
                Next
            Else
                ' A piece that lies within one calendar month is copied to Stage 2 unchanged.
                dr = dt.NewRow()
                dr("VacationTypeCode") = pmVacationTypeCode
                dr("StartDate") = dtVacationStartDate
                dr("EndDate") = dtVacationEndDate
                dr("VacationDays") = DateDiff(DateInterval.Day, dtVacationStartDate, dtVacationEndDate) + 1
                dr("Stage") = "2"
                dt.Rows.Add(dr)
            End If
        Next

        dtVacationStartDate = StartDate
        dtVacationEndDate = EndDate
        Dim PayrollMonth As New PayrollMonth
        PayrollMonth = Me.GetST.GetFakePayrollMonth(pmClusterCode, pmPropertyCode, dtVacationStartDate)
        ' Stage 3 regroups the calendar-month pieces by payroll month, and a payroll month need
        ' not begin on the 1st. The view now shows Stage 2, and the new Stage 3 rows stay out of
        ' it.
        dt.DefaultView.RowFilter = "Stage = '2'"

        For Quarter As Integer = 0 To dt.DefaultView.Count - 1
            dtVacationStartDate = dt.DefaultView(Quarter)("StartDate")
            dtVacationEndDate = dt.DefaultView(Quarter)("EndDate")
            ' The payroll month is looked up again for each piece's start date, so each piece is
            ' compared with its own payroll month.
            PayrollMonth = Me.GetST.GetFakePayrollMonth(pmClusterCode, pmPropertyCode, dtVacationStartDate)
            ' A piece that lies entirely within that payroll month is copied as one row; otherwise
            ' it is cut at PayrollMonth.EndDate. Example: with payroll months running from the
            ' 26th to the 25th, the piece 1–28 Feb becomes 1–25 Feb (25 days) and 26–28 Feb (3
            ' days).
            If dtVacationStartDate >= PayrollMonth.StartDate And dtVacationStartDate <= PayrollMonth.EndDate And
                dtVacationEndDate >= PayrollMonth.StartDate And dtVacationEndDate <= PayrollMonth.EndDate Then
                dr = dt.NewRow()
                dr("VacationTypeCode") = pmVacationTypeCode
                dr("StartDate") = dtVacationStartDate
                dr("EndDate") = dtVacationEndDate
                dr("VacationDays") = DateDiff(DateInterval.Day, CDate(dt.DefaultView(Quarter)("StartDate")), CDate(dt.DefaultView(Quarter)("EndDate"))) + 1
                dr("Stage") = "3"
                dt.Rows.Add(dr)
            Else
                ' The cut gives exactly two rows: from the piece's start to the payroll month's
                ' end, and from the next day to the piece's end.
                For Cycle As Integer = 0 To 1
                    If Cycle = 0 Then
                        dr = dt.NewRow()
                        dr("VacationTypeCode") = pmVacationTypeCode
                        dr("StartDate") = dtVacationStartDate
                        dr("EndDate") = PayrollMonth.EndDate
                        dr("VacationDays") = DateDiff(DateInterval.Day, CDate(dr("StartDate")), CDate(dr("EndDate"))) + 1
                        dr("Stage") = "3"
                        dt.Rows.Add(dr)
                    Else
                        Dim RollOverMonthEndDate = PayrollMonth.EndDate
                        dr = dt.NewRow()
                        dr("VacationTypeCode") = pmVacationTypeCode
                        dr("StartDate") = DateAdd(DateInterval.Day, 1, RollOverMonthEndDate)
                        dr("EndDate") = dtVacationEndDate
                        dr("VacationDays") = DateDiff(DateInterval.Day, CDate(dr("StartDate")), CDate(dr("EndDate"))) + 1
                        dr("Stage") = "3"
                        dt.Rows.Add(dr)
                    End If
                Next
            End If
        Next

        'סנן את כל שורות השלב האחרון אם לא זיכרו אותם - ורק אם זה כניסה ולא משיכה
        If Not pmCredit Then
            ' For non-credit entries, each Stage 3 row's calendar day count is replaced by
            ' GetActualVacationDays for that sub-range. Writing through the view changes the table
            ' row itself, and because Stage is left alone, the view indexes do not move.
            dt.DefaultView.RowFilter = "Stage = '3'"
            For Quarter As Integer = 0 To dt.DefaultView.Count - 1
                Dim ActualVacationDays As Decimal = 0
                ActualVacationDays = GetActualVacationDays(pmClusterCode, pmPropertyCode, pmEmployeeNumber, pmVacationTypeCode, CDate(dt.DefaultView(Quarter)("StartDate")), CDate(dt.DefaultView(Quarter)("EndDate")))
                dt.DefaultView(Quarter)("VacationDays") = ActualVacationDays
            Next
        End If

        ' ToTable copies only the rows the current filter shows. Without credit that filter is
        ' Stage 3, giving the payroll-month pieces with actual days. With pmCredit True, the
        ' filter set before the Stage 3 pass is still Stage '2', so the calendar-month pieces are
        ' returned with calendar day counts.
        dt = dt.DefaultView.ToTable
        Dim EmployeeVacationList As New List(Of EmployeeVacation)

        Dim employeeVacationPrst As New EmployeeVacationPrst(Me.DataContext)

        For vacationRow As Integer = 0 To dt.DefaultView.Count - 1
            ' Each returned row becomes a new, unsaved EmployeeVacation, marked as neither
            ' system-added nor from attendance, with the caller's AdjustmentFlag and Credit; this
            ' method inserts nothing.
            NewVacationTableRow = New EmployeeVacation
            NewVacationTableRow.ClusterCode = pmClusterCode
            NewVacationTableRow.PropertyCode = pmPropertyCode
            NewVacationTableRow.EmployeeNumber = pmEmployeeNumber
            NewVacationTableRow.VacationTypeCode = CStr(dt.DefaultView(vacationRow)("VacationTypeCode"))
            NewVacationTableRow.StartDate = CDate(dt.DefaultView(vacationRow)("StartDate"))
            NewVacationTableRow.EndDate = dt.DefaultView(vacationRow)("EndDate")
            NewVacationTableRow.VacationDays = CDec(dt.DefaultView(vacationRow)("VacationDays"))
            NewVacationTableRow.VacationDescription = Nothing
            NewVacationTableRow.Credit = pmCredit
            NewVacationTableRow.AddedBySystem = False
            NewVacationTableRow.AddedByTK = False
            NewVacationTableRow.AdjustmentFlag = AdjustmentFlag
            EmployeeVacationList.Add(NewVacationTableRow)
        Next

        Return EmployeeVacationList
    End Function


        ' VacationExceedMonthDays: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.VacationValidation.vb).
    ''' <summary>
    ''' Returns True when the new days plus the days already taken in the payroll month containing
    ''' the start date go over that month's limit. Mode 4 has no limit.
    ''' </summary>
    Private Function VacationExceedMonthDays(ByVal ClusterCode As String, ByVal PropertyCode As String _
                                             , ByVal EmployeeNumber As String _
                                             , ByVal VactionDays As Decimal _
                                             , ByVal VacationStartDate As Date) As Boolean

        ' Mode "4" turns the check off before any payroll month is looked up.
        If GetST.GetMainSetup(ClusterCode, PropertyCode).MonthDaysModeCode = "4" Then
            Return False
        End If

        ' The limit covers only the payroll month that GetFakePayrollMonth gives for the start
        ' date; the new days are not spread over later months.
        Dim ThePayrollMonth As PayrollMonth = GetST.GetFakePayrollMonth(ClusterCode, PropertyCode, VacationStartDate)

        ' PayMonth is read as a two-digit month at positions 0–1 and a four-digit year at
        ' positions 3–6, and that calendar month's length is the starting limit, for example 28 or
        ' 29 for month 02 depending on the year.
        Dim TheMonthMaxDays As Decimal = DateTime.DaysInMonth(CInt(ThePayrollMonth.PayMonth.Substring(3, 4)), CInt(ThePayrollMonth.PayMonth.Substring(0, 2)))

        Dim MonthlyVacationMode = GetST.GetProperty(ClusterCode, PropertyCode).MainSetup.MonthDaysModeCode
        Select Case MonthlyVacationMode

            ' Mode "1" keeps the calendar length as the limit.
            Case "1"


            Case "2"
                ' Mode "2" caps long months at 30, so a 31-day month allows 30 days while February
                ' keeps 28 or 29.
                If TheMonthMaxDays > 30 Then
                    TheMonthMaxDays = 30
                End If

            Case "3"
                ' Mode "3" caps the limit at 365/12 rounded to two places, which is 30.42, so
                ' 31-day months allow 30.42 days while 30-day months and February keep their own
                ' length.
                If Math.Round(365 / 12, 2, MidpointRounding.AwayFromZero) < TheMonthMaxDays Then
                    TheMonthMaxDays = CDec(Math.Round(365 / 12, 2, MidpointRounding.AwayFromZero))
                End If

        End Select

        ' Adds the days GetEmployeeTotalTakenVacationDaysByPayrollMonth reports for the same
        ' payroll month.
        Dim TotalDaysTakenInThisPayrollMonth As Decimal = GetEmployeeTotalTakenVacationDaysByPayrollMonth(ClusterCode, PropertyCode, EmployeeNumber, ThePayrollMonth)

        ' Absolute values make negative amounts count by their size. Example in mode "2" for a
        ' 31-day month (limit 30): 25 days taken plus 6 new make 31 and return True; 25 plus 5
        ' make exactly 30 and return False.
        If (Math.Abs(VactionDays) + Math.Abs(TotalDaysTakenInThisPayrollMonth)) > TheMonthMaxDays Then
            Return True
        Else
            Return False
        End If

    End Function


        ' ValidateAttendaceDetails: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.EmployeeTKDetailsValidation.vb).
        Private Sub ValidateAttendaceDetails(pmTransType As TransTypeEnum, pmEmployee As Entities.Employee)
            With pmEmployee
                If .AttendanceRecord = True Then

                End If



                ' The off-day pair is checked whatever AttendanceRecord holds.
                ValidateOffDays(pmEmployee)
            End With

        End Sub


        ' ValidateEmployeeContract: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.EmployeeTKDetailsValidation.vb).
        ''' <summary>
        ''' Contract dates are checked only when ContractStartDate is set. An end date without a
        ''' start date is not checked.
        ''' </summary>
        Private Sub ValidateEmployeeContract(ByRef pmEmployee As Employee)
            With pmEmployee
                If .ContractStartDate IsNot Nothing Then
                    ' The contract may start on the employee's start date or later; only a
                    ' contract start before it throws, and the error names ContractStartDate.
                    If .StartDate > .ContractStartDate Then
                        Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, DateTime?)(Function(T) T.ContractStartDate))
                    End If

                    If .ContractEndDate IsNot Nothing Then
                        ' An end date equal to the start date passes; only a strictly earlier end
                        ' throws.
                        If .ContractEndDate < .ContractStartDate Then
                            Throw New EndDateLessThanStartDateException()
                        End If
                    End If
                End If
            End With
        End Sub


        ' ValidateEmployeeHRTransaction: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.EmployeeMovementQueries.vb).
    ''' <summary>
    ''' This overload resolves flags from the logged-in employee's property and number instead of a
    ''' user ID. The blocking rules are the same as in the user-ID overload.
    ''' </summary>
    Private Sub ValidateEmployeeHRTransaction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)
      Dim Property1 As [Property] = GetST().GetProperty(ClusterCode, PropertyCode)
      ' The flags belong to the logged-in employee, found by that employee's own property and
      ' number, but are evaluated for the target PropertyCode.
      Dim UserFlags As UserFlags = GetST().GetEmployeeFlags(ClusterCode, LoginEmployeePropertyCode, LoginEmployeeNumber, PropertyCode)
      ' A blocked property stops the transaction unless the flags include CanBlockHumanResources.
      ' The property check runs first, so when both the property and the employee are blocked, the
      ' caller sees HumanResourcesIsBlockedException.
      If Property1.HRBlocked And Not UserFlags.CanBlockHumanResources Then Throw New HumanResourcesIsBlockedException()
      ' Employee blocking applies to everyone; CanBlockHumanResources does not lift it.
      If GetST().EmployeeIsBlocked(ClusterCode, PropertyCode, EmployeeNumber) Then Throw New EmployeeIsBlockedException()
    End Sub

    Private Sub ValidateEmployeeHRTransaction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal UserID As Integer)
      Dim Property1 As [Property] = GetST().GetProperty(ClusterCode, PropertyCode)
      ' Same rules as the overload above, with the flags looked up by UserID in the target
      ' property.
      Dim UserFlags As UserFlags = GetST().GetUserFlags(ClusterCode, PropertyCode, UserID)
      If Property1.HRBlocked And Not UserFlags.CanBlockHumanResources Then Throw New HumanResourcesIsBlockedException()
      If GetST().EmployeeIsBlocked(ClusterCode, PropertyCode, EmployeeNumber) Then Throw New EmployeeIsBlockedException()
    End Sub


        ' ValidateEmployeeMovementStartDate: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.OvertimeSheetViews.vb).
        ''' <summary>
        ''' The checks run in this order, and the first one that fails throws, so a caller only ever
        ''' sees one error.
        ''' </summary>
        Private Sub ValidateEmployeeMovementStartDate(Employee As Entities.Employee, EmployeeMovementStartDate As DateTime, CurrentPayrollMonth As PayrollMonth, PreviousMovementStartDate As DateTime?)

            ' An equal date is rejected too, so two movements cannot share a start date; without a
            ' previous movement this check is skipped.
            If (PreviousMovementStartDate.HasValue AndAlso EmployeeMovementStartDate <= PreviousMovementStartDate.Value) Then
                Throw New MovementStartDateShouldbeGreaterthanLastMovementStartDateException
            End If

            ' Movements are refused, whatever the date, while GetEmployeeState reports the
            ' employee as NewEmployee.
            If GetEmployeeState(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) = Constants.EmployeeStateEnum.NewEmployee Then
                Throw New CantInsertOrUpdateMovementForNewEmployeeException
            End If

            ' TransactionwithinEmployeeWorkInterval decides whether the date falls inside the
            ' employee's work interval.
            If Not TransactionwithinEmployeeWorkInterval(Employee, EmployeeMovementStartDate) Then
                Throw New MovementStartDateOutsideEmployeeWorkIntervalException
            End If

            ' A date before the current payroll month's FirstDate falls in a posted month; the
            ' current month's FirstDate itself is allowed.
            If EmployeeMovementStartDate < CurrentPayrollMonth.FirstDate Then
                Throw New MovementStartDateInPostedMonthException
            End If

        End Sub


        ' ValidateEmployeeVacationEntitlements: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.EmployeeTKDetailsValidation.vb).
        Private Sub ValidateEmployeeVacationEntitlements(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String, pmEmployeeVacationEntitlements As ICollection(Of EmployeeVacationEntitlement))
            ' The stored employee decides whether each incoming entitlement is validated as new or
            ' as existing.
            Dim lvEmployee As Employee = GetInstant().GetEmployee(pmClusterCode, pmPropertyCode, pmEmployeeNumber)

            If lvEmployee IsNot Nothing Then
                Dim lvEmployeeVacationEntitlements As ICollection(Of EmployeeVacationEntitlement)

                lvEmployeeVacationEntitlements = lvEmployee.EmployeeVacationEntitlements

                For Each lvEmployeeVacationEntitlement As EmployeeVacationEntitlement In pmEmployeeVacationEntitlements
                    ' An incoming entitlement counts as existing when a stored one has the same
                    ' EntitlementPeriodID and VacationTypeCode; otherwise it is validated as an
                    ' addition. Example: a stored (period 1, type A) makes an incoming (1, A) an
                    ' update and (2, A) an addition.
                    If lvEmployeeVacationEntitlements.Any(Function(T) T.EntitlementPeriodID = lvEmployeeVacationEntitlement.EntitlementPeriodID AndAlso T.VacationTypeCode = lvEmployeeVacationEntitlement.VacationTypeCode) = False Then
                        ValidateEmployeeVacationEntitlement(Constants.TransTypeEnum.Add, lvEmployeeVacationEntitlement)
                    Else
                        ValidateEmployeeVacationEntitlement(Constants.TransTypeEnum.Update, lvEmployeeVacationEntitlement)
                    End If
                Next
            Else
                ' With no stored employee, every entitlement is validated as an addition.
                For Each lvEmployeeVacationEntitlement As EmployeeVacationEntitlement In pmEmployeeVacationEntitlements
                    ValidateEmployeeVacationEntitlement(Constants.TransTypeEnum.Add, lvEmployeeVacationEntitlement)
                Next
            End If
        End Sub


        ' ValidateHRMainDetails: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HRTKEmployees.vb).
    ''' <summary>
    ''' Checks run in order and stop at the first failure, so reordering them changes which
    ''' exception the caller sees. pmValidateSalary only gates the job budget check.
    ''' </summary>
    Private Sub ValidateHRMainDetails(ByVal pmTransType As TransTypeEnum, ByVal pmEmployee As Entities.Employee, ByVal pmValidateSalary As Boolean)
        With pmEmployee
            'Check if there is another Employee with the same Employee Number  and Same Cluster and Same Property
            Dim loExistingEmployees As IQueryable(Of Employee) = GetEmployees(.ClusterCode, .PropertyCode, True)
            ' loProperty supplies the attendance, indemnity, currency, HR and payroll settings
            ' read further down.
            Dim loProperty As Entities.[Property] = GetST().GetProperty(.ClusterCode, .PropertyCode)

            Select Case pmTransType
                Case TransTypeEnum.Add
                    ' Duplicate numbers are checked only on Add. The employee list above includes
                    ' archived employees (True), so an archived employee's number cannot be
                    ' reused.
                    If (From x In loExistingEmployees
                                  Where x.EmployeeNumber = .EmployeeNumber).Count > 0 Then
                        Throw New DuplicateKeyException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.EmployeeNumber))
                    End If
            End Select

            'We have two usecases:
            'HR Maker can manually fill EmployeeTypeCode, and hence the EmployeeTypeCode either assigned manually (or DefaultEmployeeTypeCode assigned in GUI) Or null
            'HR Maker cannot manually fill EmployeeTypeCode, and hence the EmployeetypeCode neither assigned manually in GUI nor automatically in Backend, and as a result it is Null
            'If no EmployeeTyepcode for whatever reason exists, throw RequiredFieldException
            If .EmployeeTypeCode Is Nothing Then
                ' EmployeeTypeCode is required for every transaction type and is checked before
                ' the names and dates.
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.EmployeeTypeCode))
            End If

            Select Case pmTransType
                Case TransTypeEnum.Add
                    ' Taking the TK number from the employee number is refused when the cluster
                    ' has more than one property, before the number is built.
                    If loProperty.AttendanceSetup.UseEmployeeNumberAsTKNumberByDefault Then
                        Dim lsDefaultedTKNumber As String

                        If (GetST().GetProperties(pmEmployee.ClusterCode).Count) > 1 Then
                            Throw New EmployeeNumberCanNotBeUsedAsTKNumberException()
                        End If

                        ' GetDefaultTKNumber throws for a non-numeric employee number when
                        ' TKNumberSize is 0; an empty result skips ValidateTKNumber.
                        lsDefaultedTKNumber = GetDefaultTKNumber(pmEmployee.EmployeeNumber, loProperty.AttendanceSetup.TKNumberSize)
                        If lsDefaultedTKNumber <> "" Then
                            ValidateTKNumber(pmEmployee.ClusterCode, lsDefaultedTKNumber, pmEmployee.EmployeeNumber)
                        End If
                    End If
                ' Edits get no TK number check here.
                Case TransTypeEnum.Edit
            End Select

            'Check if Employee Name 1 is entered
            If String.IsNullOrEmpty(pmEmployee.EmployeeName1) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.EmployeeName1))
            End If

            'Check if Employee Name 4 is entered
            If String.IsNullOrEmpty(pmEmployee.EmployeeName4) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.EmployeeName4))
            End If

            'Need to check Interface Code for duplication in case was entered.
            If Not String.IsNullOrWhiteSpace(pmEmployee.InterfaceCode) Then
                ' A value of only whitespace counts as not entered. The employee's own number is
                ' excluded, so an edit that keeps the same interface code passes; archived
                ' employees are still compared.
                If (From x In loExistingEmployees
                              Where x.InterfaceCode = pmEmployee.InterfaceCode AndAlso x.EmployeeNumber <> pmEmployee.EmployeeNumber).Count > 0 Then
                    Throw New DuplicateKeyException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.InterfaceCode))
                End If
            End If

            'If is being edited then Check that it has no Monthly Payroll in Closed Month:
            Dim llClosedPRExists As Boolean = GetST.EmployeeHasMonthlyPayrollInClosedMonth(pmEmployee)
            ' Both flags are read before the StartDate check because they decide below whether the
            ' start date is validated at all.
            Dim llHasUncanceledRehire As Boolean = EmployeeHasUnPostedRehireTransaction(pmEmployee.ClusterCode, pmEmployee.PropertyCode, pmEmployee.EmployeeNumber)

            'Check StartDate
            If pmEmployee.StartDate = Nothing Then
                ' StartDate = Nothing compares with the default Date value, so an unset start date
                ' is rejected.
                Throw New InvalidValueException(MainHelper.GetPropertyName(Function(T As Employee) T.StartDate))
            End If

            Dim loLastClosedPayrollMonth As PayrollMonth
            Dim loCurrentPayrollMonth As PayrollMonth

            loLastClosedPayrollMonth = GetLastClosedPayrollMonth(pmEmployee.ClusterCode, pmEmployee.PropertyCode)
            loCurrentPayrollMonth = GetCurrentPayrollMonth(pmEmployee.ClusterCode, pmEmployee.PropertyCode)

            ' The start date is validated unless the employee has payroll in a closed month and no
            ' unposted rehire. Closed-month payroll without a rehire skips the check; closed-month
            ' payroll with an unposted rehire, or no closed-month payroll, runs it.
            If Not (llClosedPRExists AndAlso Not llHasUncanceledRehire) Then
                Try
                    ' Only EmployeeStartDateInPreviousPayrollMonthException is swallowed; any
                    ' other exception from ValidateEmployeeStartDate still reaches the caller.
                    ValidateEmployeeStartDate(pmEmployee.ClusterCode, pmEmployee.PropertyCode, pmEmployee.EmployeeNumber, pmEmployee.StartDate, loLastClosedPayrollMonth, loCurrentPayrollMonth)
                Catch ex As EmployeeStartDateInPreviousPayrollMonthException
                    'not raising in case of Edit an existing DRAFT Employee with Closed PR Run existing.
                End Try
            End If

            ' CorporateStartDate must be set, must not be the default Date value, and must not be
            ' later than StartDate by date part; an equal date passes.
            If .CorporateStartDate Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.CorporateStartDate))
            ElseIf .CorporateStartDate = New Date() Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Function(T As Employee) T.CorporateStartDate))
            ElseIf .CorporateStartDate.Value.Date > .StartDate Then
                Throw New CorporateStartDateGreaterThanEmployeeStartDateException()
            End If

            ' The indemnity start date follows the same three rules, but only when the property
            ' uses indemnity.
            If loProperty.IndemnitySetup.UseIndemnity Then
                If .IndemnityStartDate Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.IndemnityStartDate))
                ElseIf .IndemnityStartDate = New Date() Then
                    Throw New InvalidValueException(MainHelper.GetPropertyName(Function(T As Employee) T.IndemnityStartDate))
                ElseIf .IndemnityStartDate.Value.Date > .StartDate Then
                    Throw New IndemnityStartDateGreaterThanEmployeeStartDateException()
                End If

                ' With CorporateStartDateAffectsIndemnitySlicesOnly set, the indemnity start must
                ' be strictly after the corporate start, so equal dates throw.
                If .CorporateStartDateAffectsIndemnitySlicesOnly Then
                    If .IndemnityStartDate IsNot Nothing AndAlso .CorporateStartDate IsNot Nothing AndAlso .IndemnityStartDate <= .CorporateStartDate Then
                        Throw New IndemnityStartDateLessThanOrEqualCorporateStartDateException()
                    End If
                End If
            End If

            ' UnitID is checked before OccupationCode, so when both are missing the error names
            ' UnitID.
            If .UnitID Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.UnitID))
            ElseIf .OccupationCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.OccupationCode))
            End If

            ' The unit–occupation link must exist and be active; the unit and occupation are
            ' loaded only to put their names in the exception.
            Dim loLastUnitOccupation As UnitOccupation = GetST().GetUnitOccupation(.ClusterCode, .PropertyCode, pmEmployee.UnitID.Value, pmEmployee.OccupationCode)

            If loLastUnitOccupation Is Nothing OrElse Not loLastUnitOccupation.Active Then
                Dim loAdminUnit As AdminUnit = GetST().GetAdminUnit(.ClusterCode, .PropertyCode, pmEmployee.UnitID.Value)
                Dim loOccupation As Occupation = GetST().GetOccupation(.ClusterCode, .PropertyCode, pmEmployee.OccupationCode)

                Throw New NoActiveUnitOccupationLinkException(loAdminUnit.UnitName, loOccupation.OccupationName)
            End If

            If .GradeCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.GradeCode))
            Else
                ' The occupation–grade link follows the same rule, found by GradeCode and
                ' OccupationCode.
                Dim loOccupationGrade As OccupationGrade = GetST().GetOccupationGrade(.ClusterCode, .PropertyCode, pmEmployee.GradeCode, pmEmployee.OccupationCode)

                If loOccupationGrade Is Nothing OrElse Not loOccupationGrade.Active Then
                    Dim loGrade As Grade = GetST().GetGrade(.ClusterCode, .PropertyCode, pmEmployee.GradeCode)
                    Dim loOccupation As Occupation = GetST().GetOccupation(.ClusterCode, .PropertyCode, .OccupationCode)

                    Throw New NoActiveOccupationGradeLinkException(loOccupation.OccupationName, loGrade.GradeName)
                End If
            End If

            If .DefaultShiftCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.DefaultShiftCode))
            End If

            If .GenderCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.GenderCode))
            End If

            If .MaritalStateCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.MaritalStateCode))
            End If

            ' BirthDate must be set and strictly before StartDate; a birth date equal to the start
            ' date throws.
            If .BirthDate = Nothing Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Function(T As Employee) T.BirthDate))
            ElseIf pmEmployee.BirthDate >= pmEmployee.StartDate Then
                Throw New EmployeeBirthDateGreaterThanOrEqualEmployeeStartDateException
            End If

            If .CurrencyCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.CurrencyCode))
            End If

            'Default Exchange Rate Indicator

            Dim loDefaultCurrency As PropertyCurrency = loProperty.PropertyCurrencies.Where(Function(x) x.DefaultExchangeRate).FirstOrDefault

            ' The property must have at least one currency flagged DefaultExchangeRate; the
            ' employee's CurrencyCode is not compared with it.
            If loDefaultCurrency Is Nothing Then
                Throw New DefaultExchangeRateIsNotDefinedException()
            End If

            If .EmployeeStateCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.EmployeeStateCode))
            End If

            If .ReligionCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.ReligionCode))
            End If

            'If StartDate < First Open Payroll then Job Budget is checked for this year
            'Else it is checked for year of start date
            Dim lnYear As Integer

            ' This picks the job budget year. Example: when the current payroll month's FirstDate
            ' is in year N, a start date in year N−1 gives N and a start date in year N+1 gives
            ' N+1.
            If pmEmployee.StartDate < loCurrentPayrollMonth.FirstDate Then
                lnYear = loCurrentPayrollMonth.FirstDate.Year
            Else
                lnYear = pmEmployee.StartDate.Year
            End If

            ' CurrentBasicSalary is nullable; when it is empty the comparison gives Nothing, which
            ' If treats as False, so the budget check is skipped, as it is for a zero salary or
            ' with pmValidateSalary False.
            If pmValidateSalary AndAlso pmEmployee.CurrentBasicSalary > 0 Then
                If loProperty.HRSetup.CheckAgainstJobBudgets Then
                    ValidateBudget(pmEmployee.ClusterCode, pmEmployee.PropertyCode, lnYear, pmEmployee.UnitID.Value, pmEmployee.OccupationCode, pmEmployee.EmployeeNumber, pmEmployee.CurrentBasicSalary.Value, pmEmployee.CurrencyCode, loProperty.PayrollSetup.MasterCurrencyCode, loCurrentPayrollMonth, True, True)
                End If
            End If

            If .EmployeeStateCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.EmployeeStateCode))
            End If

            If .PayrollUnitPropertyCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.PayrollUnitPropertyCode))
            End If

            ' A PayrollUnitID of 0 counts as not entered.
            If pmEmployee.PayrollUnitID = 0 Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.PayrollUnitID))
            End If

        End With
    End Sub


        ' ValidateIndemnityPreviousUnpaidDays: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.EmployeeMedicalInsurance.vb).
        ''' <summary>
        ''' An empty value raises RequiredFieldException and a negative value raises
        ''' InvalidValueException. Zero is accepted.
        ''' </summary>
        Private Sub ValidateIndemnityPreviousUnpaidDays(pmEmployee As Employee)

            If Not pmEmployee.IndemnityPreviousUnpaidDays.HasValue Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, Decimal?)(
                Function(T) T.IndemnityPreviousUnpaidDays))

            ElseIf pmEmployee.IndemnityPreviousUnpaidDays.HasValue AndAlso
                                   pmEmployee.IndemnityPreviousUnpaidDays.Value < 0 Then

                Throw New InvalidValueException(MainHelper.GetPropertyName(Of
                                                Employee, Decimal?)(Function(T) T.IndemnityPreviousUnpaidDays))
            End If

        End Sub


        ' ValidateTKMainDetails: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.EmployeeTKDetailsValidation.vb).
        Private Sub ValidateTKMainDetails(pmTransType As TransTypeEnum, pmEmployee As Entities.Employee, pmValidateSalary As Boolean)
            ' The same leading checks run as in ValidateHRMainDetails and in the same order,
            ' without the interface code, corporate and indemnity dates, currency, state,
            ' religion, budget and payroll unit checks.
            With pmEmployee

                Dim lvEmployees As IQueryable(Of Employee) = GetEmployees(pmEmployee.ClusterCode, pmEmployee.PropertyCode, True)
                Dim lvProperty As [Property] = GetST().GetProperty(pmEmployee.ClusterCode, pmEmployee.PropertyCode)

                If pmTransType = TransTypeEnum.Add Then
                    ' The list includes archived employees (True above), so their numbers count as
                    ' taken on Add.
                    If lvEmployees.Where(Function(x) x.EmployeeNumber = pmEmployee.EmployeeNumber).Count > 0 Then
                        Throw New DuplicateKeyException(MainHelper.GetPropertyName(Function(T As Employee) T.EmployeeNumber))
                    End If
                End If

                If .EmployeeTypeCode Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Employee) T.EmployeeTypeCode))
                End If

                Select Case pmTransType
                    Case TransTypeEnum.Add
                        ' Same rule as in ValidateHRMainDetails: a cluster with more than one
                        ' property cannot take TK numbers from employee numbers.
                        If lvProperty.AttendanceSetup.UseEmployeeNumberAsTKNumberByDefault = True Then
                            If GetST().GetProperties(.ClusterCode).Count > 1 Then
                                Throw New EmployeeNumberCanNotBeUsedAsTKNumberException
                            End If

                            Dim lvTKNumber As String = GetDefaultTKNumber(.EmployeeNumber, lvProperty.AttendanceSetup.TKNumberSize)

                            If lvTKNumber <> "" Then
                                ValidateTKNumber(.ClusterCode, lvTKNumber, .EmployeeNumber)
                            End If

                        End If
                End Select

                If String.IsNullOrEmpty(.EmployeeName1) Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.EmployeeName1))
                End If

                If String.IsNullOrEmpty(.EmployeeName4) Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.EmployeeName4))
                End If

                Dim lvCurrentEmployeeHasMonthlyPayrollInClosedMonth As Boolean = GetST().EmployeeHasMonthlyPayrollInClosedMonth(pmEmployee)
                Dim lvHasUnPostedRehireTransaction As Boolean = EmployeeHasUnPostedRehireTransaction(.ClusterCode, .PropertyCode, .EmployeeNumber)

                If .StartDate = Nothing Then
                    Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, DateTime)(Function(T) T.StartDate))
                End If

                Dim lvLastClosedPayrollMonth As PayrollMonth = GetLastClosedPayrollMonth(.ClusterCode, .PropertyCode)
                Dim lvCurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(.ClusterCode, .PropertyCode)

                ' Select Case True runs the first Case whose expression is True; the first case
                ' leaves the start date unchecked for employees with closed-month payroll and no
                ' unposted rehire, matching the If in ValidateHRMainDetails.
                Select Case True
                    Case lvCurrentEmployeeHasMonthlyPayrollInClosedMonth = True AndAlso lvHasUnPostedRehireTransaction = False
                        'Do Nothing
                    Case Else
                        Try

                            ' Only the previous-payroll-month exception is swallowed; other
                            ' start-date errors reach the caller.
                            ValidateEmployeeStartDate(.ClusterCode, .PropertyCode, .EmployeeNumber, .StartDate, lvLastClosedPayrollMonth, lvCurrentPayrollMonth)

                        Catch ex As EmployeeStartDateInPreviousPayrollMonthException

                        End Try

                End Select


                ' Unit and occupation are required separately, with the unit checked first.
                If .UnitID Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, Integer?)(Function(T) T.UnitID))
                End If

                If .OccupationCode Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.OccupationCode))
                End If

                Dim lvUnitOccupation As UnitOccupation = GetST().GetUnitOccupation(.ClusterCode, .PropertyCode, .UnitID, .OccupationCode)

                ' The unit–occupation link must exist and be active; names are loaded only for the
                ' message.
                If lvUnitOccupation Is Nothing OrElse lvUnitOccupation.Active = False Then
                    Dim lvAdminUnit As AdminUnit = GetST().GetAdminUnit(.ClusterCode, .PropertyCode, .UnitID)
                    Dim lvOccupation As Occupation = GetST().GetOccupation(.ClusterCode, .PropertyCode, .OccupationCode)

                    Throw New NoActiveUnitOccupationLinkException(lvAdminUnit.UnitName, lvOccupation.OccupationName)
                End If


                If .GradeCode Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.GradeCode))
                End If

                Dim lvOccupationGrade As OccupationGrade = GetST().GetOccupationGrade(.ClusterCode, .PropertyCode, .GradeCode, .OccupationCode)

                If lvOccupationGrade Is Nothing OrElse lvOccupationGrade.Active = False Then
                    Dim lvGrade As Grade = GetST().GetGrade(.ClusterCode, .PropertyCode, .GradeCode)
                    Dim lvOccupation As Occupation = GetST().GetOccupation(.ClusterCode, .PropertyCode, .OccupationCode)

                    Throw New NoActiveOccupationGradeLinkException(lvGrade.GradeName, lvOccupation.OccupationName)
                End If

                If .DefaultShiftCode Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.DefaultShiftCode))
                End If

                If .GenderCode Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.GenderCode))
                End If

                If .MaritalStateCode Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.MaritalStateCode))
                End If

                ' An unset BirthDate equals the default Date value and is rejected before it is
                ' compared with StartDate.
                If .BirthDate = Nothing Then
                    Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, DateTime)(Function(T) T.BirthDate))
                End If

                ' A birth date on the start date itself throws as well.
                If .BirthDate >= .StartDate Then
                    Throw New EmployeeBirthDateGreaterThanOrEqualEmployeeStartDateException
                End If

            End With
        End Sub


        ' GetDefaultTKNumber: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.EmployeeMainDetailsValidation.vb).
        Private Function GetDefaultTKNumber(ByVal pmEmployeeNumber As String, ByVal pmTKNumberSize As Integer) As String
            Dim TKNumber As String = ""
            Dim Temp As Integer

            ' A nonzero size takes that many rightmost characters and keeps leading zeros:
            ' "000123" with size 4 gives "0123". Right returns the whole string when it is shorter
            ' than the size.
            If pmTKNumberSize <> 0 Then
                TKNumber = Right(pmEmployeeNumber, pmTKNumberSize)
            ElseIf Integer.TryParse(pmEmployeeNumber, Temp) Then
                TKNumber = CStr(Temp)

            Else
                ' A non-numeric number with size 0 throws, and the error names EmployeeNumber.
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.EmployeeNumber))
            End If
            Return TKNumber
        End Function


        ' GetEmployeeOfficialDocuments: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.OfficialDocumentsAndPersonalInformation.vb).
        Public Function GetEmployeeOfficialDocuments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of EmployeeOfficialDocument)
            ' Returned without running, so callers such as GetEmployeeOfficialDocument can add
            ' filters that run in the same query.
            Return New EmployeeOfficialDocumentPrst(DataContext).GetAll().Where(Function(D) _
                    D.ClusterCode = ClusterCode AndAlso _
                    D.PropertyCode = PropertyCode AndAlso _
                    D.EmployeeNumber = EmployeeNumber)
        End Function


        ' ValidateEmployeeVacationEntitlement: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.VacationEntitlementCalculation.vb).
    ''' <summary>
    ''' This overload also runs the payroll-impact checks for the logged-in employee before
    ''' rejecting negative days.
    ''' </summary>
    Private Sub ValidateEmployeeVacationEntitlement(EmployeeVacationEntitlement As EmployeeVacationEntitlement, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)
        Dim _EmployeeVacationEntitlements = GetEmployeeVacationEntitlements(EmployeeVacationEntitlement.ClusterCode, EmployeeVacationEntitlement.PropertyCode, EmployeeVacationEntitlement.EmployeeNumber).ToList
        ' EmployeeProfileCommonValidation runs first, then the payroll-impact check for the
        ' logged-in employee; either one can throw before the day count is examined.
        EmployeeProfileCommonValidation(EmployeeVacationEntitlement.ClusterCode, EmployeeVacationEntitlement.PropertyCode, EmployeeVacationEntitlement.EmployeeNumber)
        ValidateEmployeeProfileDetailsAffectPayroll(EmployeeVacationEntitlement.ClusterCode, EmployeeVacationEntitlement.PropertyCode, EmployeeVacationEntitlement.EmployeeNumber, LoginEmployeePropertyCode, LoginEmployeeNumber)
        ' Zero days pass; only a negative count throws.
        If EmployeeVacationEntitlement.EntitlementDays < 0 Then
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeVacationEntitlement, Decimal)(Function(T) T.EntitlementDays))
        End If
    End Sub

    Private Sub ValidateEmployeeVacationEntitlement(pmTransType As TransTypeEnum, pmEmployeeVacationEntitlement As EmployeeVacationEntitlement)
        Dim EmployeeVacationEntitlement = pmEmployeeVacationEntitlement
        ' The employee's stored entitlements are loaded so the Insert case can look for a
        ' duplicate.
        Dim _EmployeeVacationEntitlements = GetEmployeeVacationEntitlements(EmployeeVacationEntitlement.ClusterCode, EmployeeVacationEntitlement.PropertyCode, EmployeeVacationEntitlement.EmployeeNumber).ToList
        EmployeeProfileCommonValidation(EmployeeVacationEntitlement.ClusterCode, EmployeeVacationEntitlement.PropertyCode, EmployeeVacationEntitlement.EmployeeNumber)
        Select Case pmTransType
            Case TransTypeEnum.Insert
                ' On Insert, any stored entitlement with the same VacationTypeCode is a duplicate,
                ' whatever its entitlement period; other transaction types skip this check.
                If _EmployeeVacationEntitlements.Find(Function(v) v.VacationTypeCode = EmployeeVacationEntitlement.VacationTypeCode) IsNot Nothing Then
                    Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeVacationEntitlement, String)(Function(T) T.VacationTypeCode))
                End If

        End Select

        ' Same rule as the other overload: zero passes and a negative count throws.
        If EmployeeVacationEntitlement.EntitlementDays < 0 Then
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeVacationEntitlement, Decimal)(Function(T) T.EntitlementDays))
        End If
    End Sub


        ' ValidateOffDays: as in the Bayan line (014_Raldano/src/Bayan/Business/HR/HR.EmployeeTKDetailsValidation.vb).
        ''' <summary>
        ''' Off days must be set as a pair or left empty as a pair. When neither value is 7, the two
        ''' must differ. When OffDay1 is 7, OffDay2 must be 7 as well. OffDay2 may be 7 while
        ''' OffDay1 is not.
        ''' </summary>
        Private Sub ValidateOffDays(pmEmployee As Entities.Employee)
            With pmEmployee
                ' When only one off day is set, the error names the one that is missing.
                If .OffDay1 IsNot Nothing AndAlso .OffDay2 Is Nothing Then
                    Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, Integer?)(Function(T) T.OffDay2))
                End If

                If .OffDay2 IsNot Nothing AndAlso .OffDay1 Is Nothing Then
                    Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, Integer?)(Function(T) T.OffDay1))
                End If

                If .OffDay1 IsNot Nothing AndAlso .OffDay2 IsNot Nothing Then
                    ' The value 7 is exempt from the must-differ rule: 3 with 3 throws, while 7
                    ' with 7 passes.
                    If .OffDay1 <> 7 AndAlso .OffDay2 <> 7 Then
                        If .OffDay1 = .OffDay2 Then
                            Throw New OffDaysCanNotBeTheSameException
                        End If
                    End If


                    ' OffDay1 7 with OffDay2 3 throws on OffDay2, but 3 with 7 passes, because
                    ' only OffDay1 = 7 is tested.
                    If .OffDay1 = 7 AndAlso .OffDay2 <> 7 Then
                        Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, Integer?)(Function(T) T.OffDay2))
                    End If
                End If
            End With
        End Sub


        ' GetCalculatedVacationCurrentBalance: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/HR/HR.Helpers.Balances.vb).
        ''' <summary>
        ''' The balance of one type after all its entries: the last closed month's closing balance
        ''' plus every entry after it.
        ''' </summary>
        Private Function GetCalculatedVacationCurrentBalance(Employee As Employee, VacationTypeCode As String) As Decimal
            ' Using Date.MaxValue as the limit makes the latest posted payroll month the starting
            ' point and counts every later entry, however far ahead it starts.
            Return GetEmployeeVacationBalanceBefore(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, VacationTypeCode, Date.MaxValue)
        End Function


        ' GetEmployeeVacationBalanceBefore: as in the Bayan line (025_RaldanoBayanBusiness/src/Bayan/Business/HR/HR.Helpers.Balances.vb).
        ''' <summary>
        ''' The balance of one vacation type before a date: the closing balance of the employee's last
        ''' closed (posted) payroll month ending before the date, plus the days of that type starting
        ''' after that month and before the date. Without a closed month, all days before the date.
        ''' </summary>
        Private Function GetEmployeeVacationBalanceBefore(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, BeforeDate As Date) As Decimal
            ' The closed month is the property's latest posted payroll month that ends strictly
            ' before BeforeDate; it is chosen by property, not by employee.
            Dim ClosedMonth = DataContext.Set(Of PayrollMonth)().Where(Function(PM) PM.ClusterCode = ClusterCode AndAlso PM.PropertyCode = PropertyCode AndAlso PM.Posted AndAlso PM.EndDate < BeforeDate).
                                                       OrderByDescending(Function(PM) PM.EndDate).FirstOrDefault
            Dim Balance As Decimal = 0
            Dim FromDate As Date = Date.MinValue
            If ClosedMonth IsNot Nothing Then
                Dim PayMonth = ClosedMonth.PayMonth
                ' The closing record is found by that PayMonth for this employee and type;
                ' FirstOrDefault takes one record if several match.
                Dim Closing = DataContext.Set(Of MonthlyPayrollVacation)().Where(Function(MV) MV.ClusterCode = ClusterCode AndAlso MV.PropertyCode = PropertyCode AndAlso MV.EmployeeNumber = EmployeeNumber AndAlso
                                                                            MV.PayMonth = PayMonth AndAlso MV.VacationTypeCode = VacationTypeCode).FirstOrDefault
                ' A missing record or an empty CloseBalance leaves Balance at 0, but FromDate
                ' still moves to the month end below, so entries up to that month are not counted
                ' in either case.
                If Closing IsNot Nothing Then Balance = Closing.CloseBalance.GetValueOrDefault
                ' Entries that start on or before the closed month's EndDate are treated as part
                ' of its closing balance; only later starts are added.
                FromDate = ClosedMonth.EndDate
            End If
            ' The stored entries are loaded into the context, so the sum also counts the entries added
            ' or removed there and not yet saved (the callers save once, after the balance).
            GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(V) V.VacationTypeCode = VacationTypeCode).ToList()
            ' Local holds the entities the context tracks, so the sum is taken in memory and
            ' includes unsaved changes. Each entry counts in full by its StartDate, which must be
            ' strictly after FromDate and strictly before BeforeDate.
            Dim Days = DataContext.Set(Of EmployeeVacation)().Local.Where(Function(V) V.ClusterCode = ClusterCode AndAlso V.PropertyCode = PropertyCode AndAlso V.EmployeeNumber = EmployeeNumber AndAlso
                                                                     V.VacationTypeCode = VacationTypeCode AndAlso V.StartDate > FromDate AndAlso V.StartDate < BeforeDate).
                                                                                       Select(Function(V) V.VacationDays).ToList
            ' Example: a closing balance of 10 and later entries of 2 and −5 days give 7. With no
            ' later entries, Days is empty, its Sum is 0, and the closing balance alone is
            ' returned.
            Return Balance + Days.Sum
        End Function


    End Class

End Namespace
