' Removes an employee vacation and brings dependent data back in line, and supplies period-based
' vacation queries used in payroll. DeleteEmployeeVacation validates and deletes the record
' through the persistence layer. It then finds the payroll month holding the vacation's start,
' runs the working-days adjustment when the property uses month days mode "4", and recalculates
' the employee's current vacation balances. GetEmployeeVacationsOnPeriod returns vacations that
' overlap a date range, trimmed to that range, with signed day counts. The private helpers total
' unpaid credit vacation days for payroll and stamp a timekeeping daily sheet with a vacation
' type, clearing its hour figures.
#Region "Option Statements"

Option Explicit On
Option Strict Off
Option Infer On

#End Region

#Region "Imports"

Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports System.Transactions
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Linq
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.MSSQL.Core
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.SqlClient


#End Region

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits Raldano.Bayan.Base.BusinessManagerBase
        Implements Raldano.Bayan.Interfaces.HR.IHR

#Region "Private Methods"

        ''' <summary>
        ''' Totals the VacationDays of unpaid vacations that count toward payroll: regular vacations
        ''' within the vacation period plus leave conversion vacations in effect on the payroll
        ''' month end date. Each fetched vacation's VacationType must be loaded, since the Paid
        ''' check reads it directly. Returns zero when nothing matches.
        ''' </summary>
        Private Function GetEmployeeUnPaidVacationDaysOnOffDayCountForPayrollCalculation(ByVal Employee As Entities.Employee, ByVal MonthDaysModeCode As String, ByVal AccruedVacationOnOffDaysPaid As Boolean, ByVal EmployeeVacationPeriodStartDate As Date, ByVal EmployeeVacationPeriodEndDate As Date, ByVal PayrollMonthEndDate As Date) As Decimal

            'Get All Vacations Within The Month 
            Dim lclEmployeeVacations As List(Of EmployeeVacation) = GetEmployeeRegularVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeVacationPeriodStartDate, EmployeeVacationPeriodEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = False).ToList
            'Get All leave conversion Vacations That is effective on The Month End 
            Dim lclLeaveConversionVacations As List(Of EmployeeVacation) = GetEmployeeLeaveConversionVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonthEndDate, PayrollMonthEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = False).ToList

            ' The two lists are merged and copied field by field into anonymous objects and back
            ' into new EmployeeVacation instances. Only credit records (Credit = True) are kept
            ' before summing, so debit records add nothing. For example, credits of 3 and 2 days
            ' plus a 1-day debit give 5.
            Dim lclEmployeeVacationsResult = (From ConvertedVacation In (lclEmployeeVacations.Concat(lclLeaveConversionVacations)).Select(Function(Vacation) New With {.ClusterCode = Vacation.ClusterCode, .PropertyCode = Vacation.PropertyCode, .EmployeeNumber = Vacation.EmployeeNumber, .AdjustmentFlag = Vacation.AdjustmentFlag, .RefVacationCreditDebit = Vacation.RefVacationCreditDebit, .VacationTypeCode = Vacation.VacationTypeCode, .EmployeeAbsenceTypeCode = Vacation.EmployeeAbsenceTypeCode, .VacationTaken = Vacation.VacationTaken, .VacationAccrued = Vacation.VacationAccrued, .StartDate = Vacation.StartDate, .EndDate = Vacation.EndDate, .Credit = Vacation.Credit, .Remark = Vacation.Remark, .UserID = Vacation.UserID, .LastUpdate = Vacation.LastUpdate, .RecID = Vacation.RecID, .VacationType = Vacation.VacationType, .VacationDays = Vacation.VacationDays})
                                              Where ConvertedVacation.Credit = True
                                              Select New EmployeeVacation() With {.ClusterCode = ConvertedVacation.ClusterCode, .PropertyCode = ConvertedVacation.PropertyCode, .EmployeeNumber = ConvertedVacation.EmployeeNumber, .AdjustmentFlag = ConvertedVacation.AdjustmentFlag, .RefVacationCreditDebit = ConvertedVacation.RefVacationCreditDebit, .VacationTypeCode = ConvertedVacation.VacationTypeCode, .EmployeeAbsenceTypeCode = ConvertedVacation.EmployeeAbsenceTypeCode, .VacationTaken = ConvertedVacation.VacationTaken, .VacationAccrued = ConvertedVacation.VacationAccrued, .StartDate = ConvertedVacation.StartDate, .EndDate = ConvertedVacation.EndDate, .Credit = ConvertedVacation.Credit, .Remark = ConvertedVacation.Remark, .UserID = ConvertedVacation.UserID, .LastUpdate = ConvertedVacation.LastUpdate, .RecID = ConvertedVacation.RecID, .VacationType = ConvertedVacation.VacationType, .VacationDays = ConvertedVacation.VacationDays}).Sum(Function(ConvertedVacation) ConvertedVacation.VacationDays)

            Return lclEmployeeVacationsResult

        End Function

        ''' <summary>
        ''' Returns the employee's vacations with the given AdjustmentFlag that overlap StartDate to
        ''' EndDate, ordered by start date. Each record's dates are trimmed to the range and its
        ''' VacationDays recomputed for the trimmed span.
        ''' </summary>
        Public Function GetEmployeeVacationsOnPeriod(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, AdjustmentFlag As String, ByVal StartDate As Date, ByVal EndDate As Date) As IQueryable(Of EmployeeVacation) Implements Interfaces.HR.IHR.GetEmployeeVacationsOnPeriod

            ' A vacation qualifies when its start falls in the range, its end falls in the range,
            ' or it starts before and ends after the range. With a range of the 5th to the 31st, a
            ' vacation from the 1st to the 10th qualifies by its end date, while one ending on the
            ' 4th does not.
            Dim lclVacations As List(Of EmployeeVacation) = (From EV In GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber)
                                                             Where (EV.AdjustmentFlag = AdjustmentFlag) _
                                                             AndAlso ((EV.StartDate >= StartDate AndAlso EV.StartDate <= EndDate) _
                                                             OrElse (EV.EndDate >= StartDate AndAlso EV.EndDate <= EndDate) _
                                                             OrElse (EV.StartDate < StartDate AndAlso EV.EndDate > EndDate)) _
                                                             Order By EV.StartDate).ToList

            ' Trimming changes StartDate and EndDate on the objects in the list, so the
            ' 1st-to-10th vacation above comes back as the 5th to the 10th.
            For Each EmployeeVacation In lclVacations
                If EmployeeVacation.StartDate < StartDate Then
                    EmployeeVacation.StartDate = StartDate
                End If
                If EmployeeVacation.EndDate > EndDate Then
                    EmployeeVacation.EndDate = EndDate
                End If
                ' GetActualVacationDays counts days for the trimmed dates and vacation type. Debit
                ' records (Credit = False) are negated, so a 6-day debit yields -6 and a 6-day
                ' credit yields 6.
                EmployeeVacation.VacationDays = IIf(EmployeeVacation.Credit = False, -1, 1) * GetActualVacationDays(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationTypeCode, EmployeeVacation.StartDate, EmployeeVacation.EndDate)
            Next
            ' The result is an in-memory list exposed as IQueryable, so further queries on it run
            ' in memory rather than against the database.
            Return lclVacations.AsQueryable
        End Function

        ''' <summary>
        ''' Marks the employee's timekeeping daily sheet for TKDate as a vacation day of
        ''' VacationTypeCode, approved and posted by UserID, and writes it through the daily sheet
        ''' persistence class. Commit is passed on to its Update.
        ''' </summary>
        Private Function UpdateAttendanceSheet(ByVal ClusterCode As String, _
                                               ByVal PropertyCode As String, _
                                               ByVal EmployeeNumber As String, _
                                               ByVal TKDate As Date, _
                                               ByVal VacationTypeCode As String, _
                                               ByVal UserID As Integer?, _
                                               ByVal Commit As Boolean)

            Dim lclAttendanceSheet As TKDailySheet = GetTK().GetEmployeeAttendanceSheetByDate(ClusterCode, PropertyCode, EmployeeNumber, TKDate)

            ' With no sheet for that date, nothing is written.
            If Not lclAttendanceSheet Is Nothing Then
                lclAttendanceSheet.VacationTypeCode = VacationTypeCode
                lclAttendanceSheet.Approved = True
                lclAttendanceSheet.ApprovedBy = UserID
                lclAttendanceSheet.ApprovedOn = Now
                lclAttendanceSheet.Posted = True
                ' All hour figures are set to null rather than zero, so the day carries no
                ' approved, deducted, late, early, extra or shift-edge hours.
                Dim lclNullValue As Decimal? = Nothing
                lclAttendanceSheet.ApprovedHours = lclNullValue
                lclAttendanceSheet.DeductedHours = lclNullValue
                lclAttendanceSheet.ExtraHours = lclNullValue
                lclAttendanceSheet.LateArrivalHours = lclNullValue
                lclAttendanceSheet.SkipHours = lclNullValue
                lclAttendanceSheet.EarlyDepartureHours = lclNullValue
                lclAttendanceSheet.EarlyArrivalHours = lclNullValue
                lclAttendanceSheet.ExtendedHours = lclNullValue
                lclAttendanceSheet.LateDepartureHours = lclNullValue
                lclAttendanceSheet.PreshiftHours = lclNullValue
                lclAttendanceSheet.PostshiftHours = lclNullValue
                Dim lclPrst As New DBContext.TKDailySheetPrst(DataContext)
                lclPrst.Update(lclAttendanceSheet, Commit)
            End If
            ' Returns True whether or not a sheet was found.
            Return True
        End Function

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Deletes a vacation record, then refreshes the employee's vacation data for the payroll
        ''' month holding the vacation's start date. pmCommit is passed to the delete.
        ''' </summary>
        Public Sub DeleteEmployeeVacation(ByRef pmEmployeeVacation As Entities.EmployeeVacation, ByVal pmCommit As Boolean)
            Dim lclPersistenceMgr As New DBContext.EmployeeVacationPrst(DataContext)
            ' Validation runs before anything is deleted.
            ValidateDeleteEmployeeVacation(pmEmployeeVacation)
            lclPersistenceMgr.Delete(pmEmployeeVacation, pmCommit)
            If Not pmEmployeeVacation.EndDate = Nothing Then
                Dim lclVacationDays As Integer = CInt(DateDiff(DateInterval.Day, pmEmployeeVacation.StartDate.Date, pmEmployeeVacation.EndDate.Value))
                For i As Integer = 0 To lclVacationDays
                    If pmEmployeeVacation.Credit = True And Not pmEmployeeVacation.AdjustmentFlag = "A" Then
                    End If
                Next
            End If
            ' The payroll month is looked up from the vacation's StartDate only, so a vacation
            ' spanning two months is handled through the month it starts in.
            Dim lclFakePayrollMonth As PayrollMonth = GetST.GetFakePayrollMonth(pmEmployeeVacation.ClusterCode, pmEmployeeVacation.PropertyCode, pmEmployeeVacation.StartDate)
            Dim lclEmployee As Employee = GetEmployee(pmEmployeeVacation.ClusterCode, pmEmployeeVacation.PropertyCode, pmEmployeeVacation.EmployeeNumber)
            ' Only properties whose main setup uses month days mode "4" get the working-days
            ' adjustment. It runs over the whole payroll month with the value of the
            ' "MonthDaysAdjustment" lexicon entry.
            If GetST.GetProperty(pmEmployeeVacation.ClusterCode, pmEmployeeVacation.PropertyCode).MainSetup.MonthDaysModeCode = "4" Then
                AdjustEmployeeVacationsForWorkingDaysMonthMode(pmEmployeeVacation.ClusterCode, pmEmployeeVacation.PropertyCode, pmEmployeeVacation.EmployeeNumber, lclEmployee, lclFakePayrollMonth.StartDate, lclFakePayrollMonth.EndDate, New AnonymousTypes.SystemLexicon("MonthDaysAdjustment").LexiconValue)
            End If
            ' Balances are recalculated last, after the delete and any adjustment, for the same
            ' employee and payroll month.
            CalculateEmployeeVacationCurrentBalances(lclEmployee, lclFakePayrollMonth, True)
        End Sub

#End Region

    End Class
End Namespace
