' Builds queries over daily attendance sheet rows for one cluster and property, narrowing them
' step by step by employee, date period, employment dates and off-day vacation type. It also
' writes vacation types back into those rows. Each Get helper wraps the previous one and returns
' IQueryable, so the filters combine into one deferred query that runs only when enumerated.
' UpdateVacationDaysInDailySheet walks employees whose vacations overlap a date range and stamps
' each unapproved day's row with that vacation's type. It then calls SaveChanges once, after all
' employees are processed.
Imports Raldano.Daltedex.EntityFramework.Extensions
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Core.Framework.Exceptions
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Interfaces.ST
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence.DBContext
Imports System.Data.SqlClient
Imports Raldano.Daltedex.Entities.Lookups
Imports Raldano.Daltedex.Entities.TK.UpdateAttendanceSheetProcedure
Imports Raldano.Daltedex.Exceptions
Imports Raldano.Daltedex.Entities.TK
Imports System.Dynamic
Imports Raldano.Daltedex.Exceptions.TK

Namespace Daltedex.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase

#Region "Operations"
#Region "Attendance Sheet"
        ''' <summary>
        ''' Root of the query chain: no rows are loaded here, and later helpers keep adding Where
        ''' clauses to this query.
        ''' </summary>
        Private Function GetAttendanceSheet(ClusterCode As String, PropertyCode As String) As IQueryable(Of TKDailySheet)
            Dim db As New TKDailySheetPrst(Me.DataContext)
            Dim result = db.GetAll()
            result = result.Where(Function(DailySheet) DailySheet.ClusterCode = ClusterCode AndAlso DailySheet.PropertyCode = PropertyCode)
            Return result
        End Function

        Private Function GetEmployeeAttendanceSheet(ClusterCode As String, PropertyCode As String, _
                                    EmployeeNumber As String) As IQueryable(Of TKDailySheet)
            Dim result = GetAttendanceSheet(ClusterCode, PropertyCode)
            result = result.Where(Function(DailySheet) DailySheet.EmployeeNumber = EmployeeNumber)
            Return result
        End Function

        Private Function GetEmployeeAttendanceSheetByPeriod(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, ByVal PeriodStartDate As Date, ByVal PeriodEndDate As Date) As IQueryable(Of TKDailySheet)
            Dim result = GetEmployeeAttendanceSheet(ClusterCode, PropertyCode, EmployeeNumber)
            ' A row is kept only when its date falls inside the inclusive period and inside the
            ' employee's employment, meaning on or after StartDate and, when a TerminationDate
            ' exists, on or before it. For example, a period of the 1st to the 31st, with a start
            ' on the 10th and termination on the 20th, keeps only the 10th to the 20th.
            result = result.Where(Function(DailySheet) ((DailySheet.TKDate >= PeriodStartDate AndAlso DailySheet.TKDate <= PeriodEndDate) AndAlso (DailySheet.TKDate >= DailySheet.Employee.StartDate)) AndAlso (DailySheet.Employee.TerminationDate Is Nothing OrElse (DailySheet.TKDate <= DailySheet.Employee.TerminationDate)))
            Return result
        End Function

        Private Function GetEmployeeAttendanceSheetScheduledOffDaysOnPeriod(ByVal ClusterCode As String, _
                                                                       ByVal PropertyCode As String,
                                                                       ByVal EmployeeNumber As String,
                                                                       ByVal PeriodStartDate As Date,
                                                                       ByVal PeriodEndDate As Date) As IQueryable(Of TKDailySheet)
            Dim OffDaysSheet = GetEmployeeAttendanceSheetByPeriod(ClusterCode, PropertyCode, EmployeeNumber, PeriodStartDate, PeriodEndDate)
            ' The off-day vacation type code comes from the property's attendance setup record,
            ' read once here and captured by the filter below.
            Dim AttendanceSetupRecord As AttendanceSetup = GetST.GetAttendanceSetup(ClusterCode, PropertyCode)
            OffDaysSheet = OffDaysSheet.Where(Function(DailySheet) DailySheet.ScheduledVacationTypeCode = AttendanceSetupRecord.OffdayVacationTypeCode)
            Return OffDaysSheet
        End Function
        Private Sub UpdateEmployeeAttendaceSheet(AttendanceSheetRecord As TKDailySheet, Commit As Boolean)
            ValidateUpdateAttendanceSheet(AttendanceSheetRecord)
            Dim db As New TKDailySheetPrst(DataContext)
            db.Update(AttendanceSheetRecord, Commit)

        End Sub

        Private Sub ValidateUpdateAttendanceSheet(AttendanceSheetRecord As TKDailySheet)
        End Sub


#End Region

#Region "Attendance Sheet"
        ''' <summary>
        ''' Finds the payroll month whose inclusive StartDate..EndDate range contains TargetDate for
        ''' the given cluster and property.
        ''' </summary>
        Private Function GetPayrollMonthByDate(ClusterCode As String,
                                               PropertyCode As String,
                                               TargetDate As Date) As PayrollMonth
            Dim db As New PayrollMonthPrst(Me.DataContext)

            Dim result = db.GetAll()

            result = result.Where(Function(P) P.ClusterCode = ClusterCode _
                                      AndAlso P.PropertyCode = PropertyCode _
                                      AndAlso TargetDate >= P.StartDate _
                                      AndAlso TargetDate <= P.EndDate)

            ' Returns Nothing when no month covers the date; if ranges overlap, the query has no
            ' ordering, so which match comes first is up to the provider.
            Return result.FirstOrDefault()
        End Function
#End Region

#End Region

        Private Sub UpdateVacationDaysInDailySheet(ClusterCode As String,
                                                   PropertyCode As String,
                                                   IncludeArchived As String,
                                                   FromDate As Date,
                                                   ToDate As Date,
                                                   Optional EmployeeNumber As String = Nothing)

            ' Materialised with ToList so that the optional single-employee filter below runs in
            ' memory over the loaded list.
            Dim employeeList = GetEmployeesWithDebitVacationForPopulateDailySheet(ClusterCode, PropertyCode, IncludeArchived, FromDate, ToDate).ToList
            ' When an EmployeeNumber is given, only that employee is processed; if that employee
            ' is not in the list, no rows change but SaveChanges still runs.
            If Not EmployeeNumber Is Nothing Then _
            employeeList = employeeList.Where(Function(E) E.EmployeeNumber = EmployeeNumber).ToList

            For Each EMP In employeeList
                ' Each selected vacation is processed over its whole span, not just the part
                ' inside FromDate..ToDate.
                Dim VacationList = EMP.EmployeeVacations.Where(Function(V)
                                                                   ' Open-ended vacations with no end date are skipped.
                                                                   ' A vacation is picked when any of its days
                                                                   ' falls inside FromDate..ToDate.
                                                                   Return Not V.EndDate Is Nothing AndAlso (V.StartDate <= ToDate AndAlso V.EndDate >= FromDate)
                                                               End Function).ToList
                For Each Vac In VacationList
                    ' s is the day count between start and end, and the loop runs 0 to s inclusive
                    ' so both ends are covered. For example, a vacation from the 3rd to the 5th
                    ' gives s = 2 and visits the 3rd, 4th and 5th.
                    Dim s = CType(DateDiff(DateInterval.Day, Vac.StartDate.Date, Vac.EndDate.Value), Integer)
                    For j = 0 To s
                        ' Days with no attendance row come back as Nothing and are skipped by the
                        ' check below.
                        Dim CurrentVacationDay = GetEmployeeAttendanceSheetByDate(ClusterCode, PropertyCode, EMP.EmployeeNumber, DateAdd(DateInterval.Day, j, Vac.StartDate.Date))
                        ' '' Incase the Vacation already Approved and they need to start paying
                        If Not CurrentVacationDay Is Nothing AndAlso (CurrentVacationDay.Approved Is Nothing OrElse Not CurrentVacationDay.Approved) Then
                            ' Only rows whose Approved flag is Nothing or False are updated, so
                            ' days already approved keep their existing vacation type.
                            UpdateEmployeeAttendanceSheetVacationType(ClusterCode, PropertyCode, EMP.EmployeeNumber, DateAdd(DateInterval.Day, j, Vac.StartDate.Date), Vac.VacationTypeCode, 0, False)

                        End If
                    Next

                Next
            Next
            ' Runs once after all employees and days are processed, so the row updates above are
            ' saved together.
            SaveChanges()
        End Sub

    End Class
End Namespace
