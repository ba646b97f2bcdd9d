' Inserts an employee vacation and keeps the related records in step. Optional validation runs
' first. The record is then added through the vacation persistence class, and for vacations not
' added by the system each day of the range is passed to the time-keeping attendance sheet.
' Properties whose month-days mode code is "4" then have their vacations readjusted within the
' payroll month found for the start date. The vacation type's balance is recalculated against the
' current payroll month. The insert itself is made with Commit False, so it reaches the database
' through the final SaveChanges when Commit is true.
Imports System.Linq.Expressions
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Entities.Extensions.ProcedureResults
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core
Imports Raldano.Core.Framework.DependencyInjection
Imports Raldano.Core.Framework.Persistence.DbCxt
Namespace Bayan.Business.HR
    Partial Public Class HR : Inherits Base.BusinessManagerBase : Implements IHR

#Region "Vacation"

        ''' <summary>
        ''' Picks the latest payroll month whose end date falls strictly before StartDate for the
        ''' cluster and property, ordering by start date descending. It returns Nothing when no
        ''' earlier month exists.
        ''' </summary>
        Private Function GetPayMonthForBeforebalance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date) As PayrollMonth
            Dim currentPayrollMonth = (From paymonth As PayrollMonth In (New PayrollMonthPrst(DataContext)).GetAll Where paymonth.ClusterCode = ClusterCode AndAlso paymonth.PropertyCode = PropertyCode AndAlso paymonth.EndDate < StartDate).OrderByDescending(Function(x) x.StartDate).FirstOrDefault


            Return currentPayrollMonth
        End Function

        Private Function GetMonthlyPayrollVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationTypeCode As String, ByVal EmployeeNumber As String, ByVal Paymoth As String) As MonthlyPayrollVacation

            ' SingleOrDefault returns Nothing when no row matches these five keys and throws when
            ' more than one does.
            Return (From vacation As MonthlyPayrollVacation In (New MonthlyPayrollVacationPrst(DataContext)).GetAll Where vacation.ClusterCode = ClusterCode AndAlso
                    vacation.PropertyCode = PropertyCode AndAlso
                    vacation.EmployeeNumber = EmployeeNumber AndAlso
                    vacation.VacationTypeCode = VacationTypeCode AndAlso
                    vacation.PayMonth = Paymoth).SingleOrDefault
        End Function


        Private Function GetEmployeeVacationsByVacationTypeCode(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String) As IQueryable(Of EmployeeVacation)
            Dim EmpVacationPrst = GetEmployeeVacationsByPropertyCode(ClusterCode, PropertyCode)
            ' Narrows the property's vacations to one employee and vacation type. The result stays
            ' a deferred query until the caller enumerates it.
            Dim EmpVacations = From V In EmpVacationPrst Where V.ClusterCode = ClusterCode AndAlso V.PropertyCode = PropertyCode AndAlso V.EmployeeNumber = EmployeeNumber AndAlso V.VacationTypeCode = VacationTypeCode
            Return EmpVacations
        End Function
        ''' <summary>
        ''' Insert vacation of employee
        ''' </summary>
        ''' <param name="Employee"></param>
        ''' <param name="EmployeeVacation"></param>
        ''' <param name="UserID"></param>
        ''' <param name="PrepaymentVacation"></param>
        ''' <param name="Commit"></param>
        ''' <remarks></remarks>
        Public Sub InsertEmployeeVacation(ByVal Employee As Entities.Employee, _
                                                  ByVal EmployeeVacation As EmployeeVacation,
                                                  ByVal UserID As Integer?,
                                                  ByVal PrepaymentVacation As Boolean,
                                                  ByVal ApplyValidation As Boolean,
                                                  ByVal Commit As Boolean) Implements IHR.InsertEmployeeVacation




            ' Validation throws before InsertVacation runs, so a rejected vacation is never added
            ' to the context.
            If (ApplyValidation) Then

                ValidateInsertEmployeeVacation(Employee, EmployeeVacation, UserID, PrepaymentVacation, "HumanResources")

            End If

            'Insert Vacation

            InsertVacation(EmployeeVacation, UserID, False)


            ' The start and end of this month bound the readjustment window passed below.
            Dim fakePayMonth = GetST().GetFakePayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.StartDate)

            If (GetST().GetProperty(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode).MainSetup.MonthDaysModeCode = "4") Then

                AdjustEmployeeVacationsForWorkingDaysMonthMode(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, Employee, fakePayMonth.StartDate, fakePayMonth.EndDate, New AnonymousTypes.SystemLexicon("MonthDaysAdjustment").LexiconValue)

            End If

            ' The balance uses the current payroll month rather than the month holding the
            ' vacation, and it runs after the insert and any readjustment.
            Dim currentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)


            CalculateEmployeeVacationCurrentBalance(Employee, currentPayrollMonth, EmployeeVacation.VacationTypeCode, False)


            ' SaveChanges runs only when Commit is true; otherwise saving is left to the caller's
            ' context.
            If (Commit) Then
                DataContext.SaveChanges()
            End If
        End Sub

        Private Sub InsertVacation(ByVal EmployeeVacation As EmployeeVacation, ByVal UserID As Integer?, ByVal Commit As Boolean)

            Dim empVacationPrst = New EmployeeVacationPrst(DataContext)

            empVacationPrst.Insert(EmployeeVacation, Commit)
            Dim DaysNumber As Integer
            Dim AttendanceSheetDay As Date

            ' This block reads EndDate.Value, so it needs an end date.
            ' ValidateInsertEmployeeVacation requires one for vacations not added by the system.
            If (Not EmployeeVacation.AddedBySystem) Then

                ' DateDiff counts day boundaries, and the loop below includes both ends. For
                ' example, a start on the 1st and an end on the 5th gives DaysNumber 4, and intI 0
                ' to 4 covers five days.
                DaysNumber = DateDiff(DateInterval.Day, EmployeeVacation.StartDate.Date, EmployeeVacation.EndDate.Value)

                For intI = 0 To DaysNumber

                    ' Vacations with flag "N" that came from time-keeping are not written back to
                    ' its attendance sheet.
                    If (EmployeeVacation.AdjustmentFlag = "N" AndAlso Not EmployeeVacation.AddedByTK) Then


                        GetTK.UpdateEmployeeAttendanceSheetVacationType(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, DateAdd(DateInterval.Day, intI, EmployeeVacation.StartDate.Date), EmployeeVacation.VacationTypeCode, UserID, Commit)

                    End If

                    ' The "D" flag with Credit set gets the off-day credit handling for each day
                    ' instead. Because the flag is compared with different values, at most one of
                    ' the two calls runs per day.
                    If (EmployeeVacation.AdjustmentFlag = "D" And EmployeeVacation.Credit) Then

                        GetTK.UpdateEmployeeAttendanceSheetForAddingCreditVacationOnOffDay(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, DateAdd(DateInterval.Day, intI, EmployeeVacation.StartDate.Date), False)

                    End If

                Next

            End If

        End Sub

        ''' <summary>
        ''' When requested, validation runs before the persistence update, and the update's commit
        ''' follows the Commit argument.
        ''' </summary>
        Private Sub UpdateEmployeeVacation(ByVal EmployeeVacation As EmployeeVacation, ByVal UserID As Integer?, ByVal ApplyValidation As Boolean, ByVal Commit As Boolean)


            If (ApplyValidation) Then

                ValidateUpdateEmployeeVacation(EmployeeVacation, UserID, False)

            End If

            Dim empVacationPrst = New EmployeeVacationPrst(DataContext)

            empVacationPrst.Update(EmployeeVacation, Commit)


        End Sub


        Private Sub ValidateInsertEmployeeVacation(ByRef Employee As Entities.Employee, ByVal EmployeeVacation As EmployeeVacation, ByVal UserID As Integer?, ByVal PrepaymentVacation As Boolean, ByVal ModuleName As String)


            Dim currentPayroll = GetCurrentPayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)

            Dim Startdate = currentPayroll.StartDate

            ' The duplicate check runs before the empty start date check. It compares against all
            ' of the employee's loaded vacations that share the exact start date.
            If Employee.EmployeeVacations.Where(Function(V) V.StartDate = EmployeeVacation.StartDate).Count > 0 Then

                Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeVacation, Date)(Function(T) T.StartDate))

            End If


            ' Comparing with Nothing tests for the default Date value, meaning no start date was
            ' set.
            If (EmployeeVacation.StartDate = Nothing) Then

                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeVacation, DateTime)(Function(T) T.StartDate))
            End If


            ' The following date checks apply only to vacations not added by the system.
            ' System-added ones go straight to ValidateEmployeeVacation.
            If Not EmployeeVacation.AddedBySystem Then

                If Not EmployeeVacation.EndDate.HasValue Then

                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeVacation, DateTime?)(Function(T) T.EndDate))

                End If


                ' A start before the current payroll month's start date falls in a closed month.
                If EmployeeVacation.StartDate < Startdate Then

                    Throw New VacationStartDateInClosedMonthException

                End If


                If EmployeeVacation.StartDate < Employee.StartDate Then

                    Throw New VacationStartDateLessThanEmployeeStartDateException

                End If

                ' The termination check applies only to employees in state "T" with a termination
                ' date. A start on the termination date itself passes.
                If Employee.EmployeeStateCode = "T" AndAlso Not Employee.TerminationDate Is Nothing Then

                    If EmployeeVacation.StartDate > Employee.TerminationDate Then

                        Throw New VacationStartDateGreaterThanEmployeeTerminationDateException

                    End If
                End If
            End If

            ValidateEmployeeVacation(EmployeeVacation, UserID, PrepaymentVacation, ModuleName)

        End Sub


#End Region


    End Class
End Namespace
