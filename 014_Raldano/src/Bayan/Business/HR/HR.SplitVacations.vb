' Breaks one employee vacation range into pieces that never cross a calendar year, a calendar
' month or a payroll month, and turns each piece into an EmployeeVacation entity. All work happens
' in one in-memory DataTable whose rows carry a Stage tag: stage 0 is the whole range, stage 1
' splits it by year, stage 2 splits each year piece by month, and stage 3 splits each month piece
' at the payroll-month end returned by GetST.GetFakePayrollMonth. Each stage reads only the
' previous stage through DefaultView.RowFilter, so the filter must be set before each loop. When
' pmCredit is false, stage-3 day counts are replaced by GetActualVacationDays before rows become
' entities.
Imports System.Transactions
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core
Imports Raldano.MSSQL.Core

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

    ''' <summary>
    ''' Start and end dates are both counted as vacation days (every day count adds 1), and
    ''' AdjustmentFlag and pmCredit are copied unchanged onto every returned entity.
    ''' </summary>
    Private Function SplitVacations(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String,
    pmVacationTypeCode As String, pmVacationStartDate As Date, pmVacationEndDate As Date,
    AdjustmentFlag As String, pmCredit As Boolean) As List(Of EmployeeVacation)

        'נקצה טבלה זמנית בזיכרון עם מבנה זהה לטבלה בחוזה שכיר כדי להעתיק אליה נתונים
        Dim dt As New DataTable
        ' All stages share these columns, and the Stage string from '0' to '3' is the only thing
        ' that tells a row's split level; the filters compare it as text.
        dt.Columns.Add("VacationTypeCode", GetType(String))
        dt.Columns.Add("StartDate", GetType(Date))
        dt.Columns.Add("EndDate", GetType(Date))
        dt.Columns.Add("VacationDays", GetType(Decimal))
        dt.Columns.Add("Stage", GetType(String))

        Dim dtVacationStartDate As Date = pmVacationStartDate
        Dim dtVacationEndDate As Date = pmVacationEndDate

        'נחשב את מספר ימי החופשה לפי טווח התאריכים שהוזנו
        Dim VacationDays As Decimal = DateDiff(DateInterval.Day, dtVacationStartDate, dtVacationEndDate) + 1

        ' The original dates are kept here because dtVacationStartDate and dtVacationEndDate are
        ' reused as loop variables by the later stages and are restored from these copies.
        Dim StartDate As Date = dtVacationStartDate
        Dim EndDate As Date = dtVacationEndDate
        Dim dr As DataRow

        Dim NewVacationTableRow As New EmployeeVacation
        dt.TableName = "EmployeeVacation"

        'יש להשוות שנת התחלה לשנת סיום. אם זהות נוכל להמשיך כרגיל. אם לא צריך לפצל 
        'את החופשה לשנים
        Dim VacationYears As Integer = DateDiff(DateInterval.Year, dtVacationStartDate, dtVacationEndDate)
        dt.DefaultView.RowFilter = ""
        dr = dt.NewRow()
        dr("VacationTypeCode") = pmVacationTypeCode
        dr("StartDate") = pmVacationStartDate
        dr("EndDate") = pmVacationEndDate
        dr("VacationDays") = DateDiff(DateInterval.Day, pmVacationStartDate, pmVacationEndDate) + 1
        ' Stage 0 holds the whole request and no later filter matches it, so it never reaches the
        ' returned list.
        dr("Stage") = "0"
        dt.Rows.Add(dr)
        dt.DefaultView.RowFilter = "Stage = '0'"

        'בדיקה ששנת ההתחלה זהה לשנת הסיום
        If VacationYears <> 0 Then
            ' DateDiff by Year counts year boundaries crossed, not elapsed years, so the loop
            ' makes VacationYears + 1 pieces: the start date to Dec 31, whole years between, and
            ' Jan 1 to the end date. For example, Dec 30 to Jan 2 of the next year gives
            ' VacationYears 1 and rows Dec 30–31 (2 days) and Jan 1–2 (2 days).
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
                    ' Year is an offset from the start year, so the last piece begins on Jan 1 of
                    ' the start year plus VacationYears.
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
            dr("VacationTypeCode") = pmVacationTypeCode
            dr("StartDate") = dtVacationStartDate
            dr("EndDate") = dtVacationEndDate
            dr("VacationDays") = DateDiff(DateInterval.Day, dtVacationStartDate, dtVacationEndDate) + 1
            dr("Stage") = "1"
            dt.Rows.Add(dr)
        End If

        ' Switching the filter to stage 1 hides the stage-0 row, and the stage-2 rows added inside
        ' the loop do not match it, so the view being walked does not grow while it is read.
        dt.DefaultView.RowFilter = "Stage = '1'"
        For Quarter As Integer = 0 To dt.DefaultView.Count - 1
            dtVacationStartDate = dt.DefaultView(Quarter)("StartDate")
            dtVacationEndDate = dt.DefaultView(Quarter)("EndDate")
            ' As with years, DateDiff by Month counts month boundaries: Jan 20 to Mar 5 gives 2,
            ' producing Jan 20–31 (12 days), Feb 1 to the last day of February, and Mar 1–5 (5
            ' days).
            Dim VacationMonths As Integer = DateDiff(DateInterval.Month, dtVacationStartDate, dtVacationEndDate)
            If VacationMonths <> 0 Then
                For Month As Integer = 0 To VacationMonths
                    If Month = 0 Then
                        dr = dt.NewRow()
                        dr("VacationTypeCode") = pmVacationTypeCode
                        dr("StartDate") = dtVacationStartDate
                        ' The month end is taken as the first of the next month minus one day,
                        ' which gives the right last day for 28-, 29-, 30- and 31-day months.
                        dr("EndDate") = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, New Date(dtVacationStartDate.Year, dtVacationStartDate.Month, 1)))
                        dr("VacationDays") = DateDiff(DateInterval.Day, CDate(dr("StartDate")), CDate(dr("EndDate"))) + 1
                        dr("Stage") = "2"
                        dt.Rows.Add(dr)
                    ElseIf Month = VacationMonths Then
                        dr = dt.NewRow()
                        dr("VacationTypeCode") = pmVacationTypeCode
                        ' Month offsets are added to the first of the start month, so every middle
                        ' and last piece starts on the first of a month.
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
        ' Stage-2 rows are now the input; each is compared with the payroll month that
        ' GetFakePayrollMonth returns for that piece's start date.
        dt.DefaultView.RowFilter = "Stage = '2'"

        For Quarter As Integer = 0 To dt.DefaultView.Count - 1
            dtVacationStartDate = dt.DefaultView(Quarter)("StartDate")
            dtVacationEndDate = dt.DefaultView(Quarter)("EndDate")
            PayrollMonth = Me.GetST.GetFakePayrollMonth(pmClusterCode, pmPropertyCode, dtVacationStartDate)
            ' A piece whose start and end both fall within that payroll month's StartDate..EndDate
            ' is copied as one stage-3 row; otherwise it is cut once after PayrollMonth.EndDate.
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
                ' Cycle 0 runs from the piece start to PayrollMonth.EndDate and cycle 1 from the
                ' next day to the piece end; for example, a piece Mar 1–31 with a payroll month
                ' ending Mar 25 yields Mar 1–25 (25 days) and Mar 26–31 (6 days). Only one cut is
                ' made per piece.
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
            dt.DefaultView.RowFilter = "Stage = '3'"
            ' Writing VacationDays through the DataRowView updates the underlying row; Stage is
            ' untouched, so the filtered view keeps the same rows while the loop runs.
            For Quarter As Integer = 0 To dt.DefaultView.Count - 1
                Dim ActualVacationDays As Decimal = 0
                ' The calendar-day count is replaced by whatever GetActualVacationDays returns for
                ' the same employee, vacation type and date range.
                ActualVacationDays = GetActualVacationDays(pmClusterCode, pmPropertyCode, pmEmployeeNumber, pmVacationTypeCode, CDate(dt.DefaultView(Quarter)("StartDate")), CDate(dt.DefaultView(Quarter)("EndDate")))
                dt.DefaultView(Quarter)("VacationDays") = ActualVacationDays
            Next
        End If

        ' ToTable copies only the rows the current filter shows: stage 3 when pmCredit is false,
        ' while with pmCredit true the stage-2 filter set before the payroll split is still
        ' active, so the monthly pieces with calendar-day counts are what get copied. The new
        ' table's view has no filter, so the loop below reads every copied row.
        dt = dt.DefaultView.ToTable
        Dim EmployeeVacationList As New List(Of EmployeeVacation)

        Dim employeeVacationPrst As New EmployeeVacationPrst(Me.DataContext)

        For vacationRow As Integer = 0 To dt.DefaultView.Count - 1
            ' A new entity is built for each row, so every list entry is a separate object;
            ' employee keys come from the parameters and dates and days from the row.
            NewVacationTableRow = New EmployeeVacation
            NewVacationTableRow.ClusterCode = pmClusterCode
            NewVacationTableRow.PropertyCode = pmPropertyCode
            NewVacationTableRow.EmployeeNumber = pmEmployeeNumber
            NewVacationTableRow.VacationTypeCode = CStr(dt.DefaultView(vacationRow)("VacationTypeCode"))
            NewVacationTableRow.StartDate = CDate(dt.DefaultView(vacationRow)("StartDate"))
            NewVacationTableRow.EndDate = dt.DefaultView(vacationRow)("EndDate")
            NewVacationTableRow.VacationDays = CDec(dt.DefaultView(vacationRow)("VacationDays"))
            ' VacationDescription is set to Nothing and both added-by flags to False on every
            ' entity built here.
            NewVacationTableRow.VacationDescription = Nothing
            NewVacationTableRow.Credit = pmCredit
            NewVacationTableRow.AddedBySystem = False
            NewVacationTableRow.AddedByTK = False
            NewVacationTableRow.AdjustmentFlag = AdjustmentFlag
            EmployeeVacationList.Add(NewVacationTableRow)
        Next

        Return EmployeeVacationList
    End Function
End Class
End Namespace
