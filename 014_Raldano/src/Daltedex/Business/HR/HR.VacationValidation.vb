' Checks a proposed employee vacation against payroll months, attendance approval, balance,
' overlap and month-day rules, and throws a specific exception at the first rule it breaks. The
' date and balance checks run first. The remaining checks run only when an end date is set. If the
' vacation crosses a payroll cut-off, the method splits it into pieces. It validates and inserts
' each piece itself, then adjusts and recalculates balances for that piece's payroll month. It
' returns False only on that split path; otherwise it returns True with nothing inserted.
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Persistence
Imports Raldano.Core

Namespace Daltedex.Business.HR
Partial Public Class HR
    Inherits Raldano.Daltedex.Base.BusinessManagerBase
    Implements IHR

    ''' <summary>
    ''' A False result is never a validation failure, since every broken rule throws; False means
    ''' only that the split pieces were already inserted here.
    ''' </summary>
    Private Function ValidateEmployeeVacation(ByVal TransType As Extensions.Constants.TransTypeEnum,
                                              ByVal EmployeeVacation As Entities.EmployeeVacation) As Boolean

        ' Loaded once up front: EmpData supplies the employee number for exceptions and the
        ' off-day lookups, and ClusterProperty supplies the off-day vacation type code.
        Dim CurrentPayrollMonth As Entities.PayrollMonth = GetCurrentPayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)
        Dim EmpData As Entities.Employee = GetEmployee(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber)
        Dim ClusterProperty As Entities.Property = GetST().GetProperty(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)

        ' The exception names the offending property, StartDate, through
        ' MainHelper.GetPropertyName rather than carrying a message.
        If EmployeeVacation.StartDate < CurrentPayrollMonth.StartDate Then
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeVacation, Date)(Function(T) T.StartDate))
        End If

        ' If no fake payroll month covers the start date, both the posted check and the
        ' future-transaction check below are skipped.
        Dim FakePayrollMonth As PayrollMonth = GetST().GetFakePayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.StartDate)
        If FakePayrollMonth IsNot Nothing Then
            If FakePayrollMonth.Posted Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeVacation, Date)(Function(T) T.StartDate))
            End If
        End If

        ' Only whether an unposted month exists is used here; together with the fake month it
        ' gates the future-transaction check.
        Dim LastPayrollMonth As Entities.PayrollMonth = (From p In GetPayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)
                                                         Where p.Posted = False
                                                         Order By p.FirstDate Descending).FirstOrDefault
        If LastPayrollMonth IsNot Nothing AndAlso FakePayrollMonth IsNot Nothing Then
            Dim EndDate As Date = FakePayrollMonth.EndDate
            ' The window runs from the vacation start to the end of the fake payroll month that
            ' contains it.
            If IsFutureTransaction(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.StartDate, EndDate) Then
                Throw New PreventWorkingInNextAttendanceMonthException()
            End If
        End If

        ' The balance check applies only when Credit is False and the vacation type is marked
        ' Accrued.
        If EmployeeVacation.Credit = False Then
            Dim Accrued As Boolean = GetST().GetVacationType(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.VacationTypeCode).Accrued
            If Accrued = True Then
                If ValidBalanceForEmployee(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationTypeCode, EmployeeVacation.VacationDays) = False Then
                    Throw New ExceedCurrentBalanceException(EmpData.EmployeeNumber)
                End If
            End If
        End If

        Dim ValidateActualOrPosted As Boolean = True
        ' With no EndDate, every remaining check is skipped and the method returns True.
        If EmployeeVacation.EndDate Is Nothing Then
        Else
            If VacationOverLapExists(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationTypeCode, EmployeeVacation.StartDate, EmployeeVacation.EndDate, EmployeeVacation.AdjustmentFlag) Then
                Throw New VacationOverlappingException(EmpData.EmployeeNumber)
            End If

            ' The approved-attendance check applies only to vacations whose AdjustmentFlag is "A".
            If EmployeeVacation.AdjustmentFlag = "A" Then
                If GetTK().AttendancePeriodIsApproved(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode,
                                                     EmployeeVacation.EmployeeNumber, EmployeeVacation.StartDate, EmployeeVacation.EndDate) Then
                    Throw New AddVacationsToApprovedOrPostedDatesException(EmpData.EmployeeNumber)
                End If
            End If

            Dim VacationOverlapsPayrollMonths As Boolean = False
            ' This result alone decides between the split-and-insert path and the plain checks
            ' below.
            If GetST().VacationViolatesCutOffPeriod(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.StartDate, EmployeeVacation.EndDate) Then
                VacationOverlapsPayrollMonths = True
            End If

            If VacationOverlapsPayrollMonths Then
                Dim VacationDal As New Persistence.DBContext.EmployeeVacationPrst(DataContext)
                Dim VacationDays As Boolean = If(EmployeeVacation.AdjustmentFlag = "A", True, False)
                ' Pieces are inserted one by one inside the loop, so if a later piece throws, the
                ' pieces before it have already gone through InsertVacation.
                Dim Vacations As List(Of EmployeeVacation) = SplitVacations(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationTypeCode, EmployeeVacation.StartDate, EmployeeVacation.EndDate, EmployeeVacation.AdjustmentFlag, EmployeeVacation.Credit)

                For ii As Integer = 0 To Vacations.Count - 1
                    If EmployeeVacation.Credit = False And EmployeeVacation.AdjustmentFlag <> "A" Then
                        ' In month-days mode "4", a piece's VacationDays is recomputed from the
                        ' piece's own dates before the month-days check.
                        If GetST().GetProperty(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode).MainSetup.MonthDaysModeCode = "4" Then
                            Vacations(ii).VacationDays = GetActualVacationDays(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationTypeCode,
                                                                               Vacations(ii).StartDate, Vacations(ii).EndDate)
                        End If

                        Dim IntVac As Integer = Vacations(ii).VacationDays

                        ' Each piece is checked against the month of its own start date, not the
                        ' month of the whole vacation.
                        If VacationExceedMonthDays(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, Vacations(ii).VacationDays, Vacations(ii).StartDate) Then
                            Throw New VacationExceedsMonthDaysException(EmpData.EmployeeNumber)
                        End If
                    End If

                    If EmployeeVacation.Credit = True And EmployeeVacation.AdjustmentFlag <> "A" Then
                        ' The day difference only sets how many passes run: a vacation from the
                        ' 1st to the 7th gives 6, so 7 passes. Each pass queries off days over the
                        ' full vacation range.
                        Dim WeekNumber As Integer = DateDiff(DateInterval.Day, EmployeeVacation.StartDate, EmployeeVacation.EndDate.Value)
                        For i As Integer = 0 To WeekNumber
                            If GetTK().GetEmployeeScheduledOffDaysOnPeriod(EmpData, EmployeeVacation.StartDate, EmployeeVacation.EndDate).Count <> 0 Then
                                ' Any scheduled off day in the range is rejected unless the
                                ' vacation is of the property's off-day vacation type.
                                If (EmployeeVacation.VacationType.VacationTypeCode <> ClusterProperty.AttendanceSetup.OffdayVacationTypeCode) Then
                                    Throw New VacationCannotBeAddedToOffDayException()
                                End If
                            End If
                        Next

                    End If

                    ' The fake payroll month of the piece's start date gives the range for the
                    ' adjustment and the balance recalculation that follow.
                    InsertVacation(Vacations(ii), Nothing, False)
                    Dim PayrollMonth As Entities.PayrollMonth = GetST().GetFakePayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, Vacations(ii).StartDate)

                    If GetST().GetProperty(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode).MainSetup.MonthDaysModeCode = "4" Then
                        ' The adjustment covers the piece's whole payroll month and uses the
                        ' "MonthDaysAdjustment" lexicon value.
                        AdjustEmployeeVacationsForWorkingDaysMonthMode(EmployeeVacation.ClusterCode,
                                                                       EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmpData,
                                                                       PayrollMonth.StartDate, PayrollMonth.EndDate,
                                                                       New Extensions.AnonymousTypes.SystemLexicon("MonthDaysAdjustment").LexiconValue)
                    End If
                    ' Balances are recalculated after each insertion, once per piece's payroll
                    ' month.
                    CalculateEmployeeVacationCurrentBalances(EmpData, PayrollMonth, True)
                Next
                ValidateActualOrPosted = False
            Else
                ' Without a split, the stored VacationDays of the whole vacation is checked as is,
                ' with no mode "4" recomputation.
                If EmployeeVacation.Credit = False And EmployeeVacation.AdjustmentFlag <> "A" Then
                    If VacationExceedMonthDays(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationDays, EmployeeVacation.StartDate) Then
                        Throw New VacationExceedsMonthDaysException(EmpData.EmployeeNumber)
                    End If
                End If
                ' This applies the same off-day rule as the split path, to the whole vacation at
                ' once.
                If EmployeeVacation.Credit = True And EmployeeVacation.AdjustmentFlag <> "A" Then
                    Dim WeekNumber As Integer = DateDiff(DateInterval.Day, EmployeeVacation.StartDate, EmployeeVacation.EndDate.Value)
                    For i As Integer = 0 To WeekNumber
                        If GetTK().GetEmployeeScheduledOffDaysOnPeriod(EmpData, EmployeeVacation.StartDate, EmployeeVacation.EndDate).Count <> 0 Then
                            If (EmployeeVacation.VacationTypeCode <> ClusterProperty.AttendanceSetup.OffdayVacationTypeCode) Then
                                Throw New VacationCannotBeAddedToOffDayException()
                            End If
                        End If
                    Next

                End If
            End If

        End If
        Return ValidateActualOrPosted
    End Function

End Class
End Namespace
