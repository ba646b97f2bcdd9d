' Retracts employee vacation records around a given retract date and re-evaluates attendance on
' public holidays and scheduled off days. Selector functions gather the vacations a retract should
' touch. The sheet-specific and termination retract subs pass those lists to
' RetractEmployeeVacations, which removes each matching record from the employee's in-memory
' vacation collection. Where a vacation reaches outside the retract period, the remaining days,
' minus the retract date, are regrouped into new contiguous records.
' HandleOffDaysAndPublicDaysAttendance works through the data context and the timekeeping manager
' instead, either resetting an open daily sheet or reapplying attendance sheet properties.
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Base
Imports System.Data.Objects
Imports Raldano.MSSQL.Linq

Namespace Daltedex.Business.HR

    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR

#Region "Private Functions"

#Region "Attendance Retract Functions"

        ''' <summary>
        ''' Keeps only manual adjustment entries (flag "A") that are neither posted nor added by the
        ''' system or timekeeping, and whose start-to-end range includes RetractDate with both ends
        ''' inclusive.
        ''' </summary>
        Private Function GetEmployeeVacationsForAdjustmentRetract(ByVal Employee As Employee, ByVal RetractDate As Date) As List(Of EmployeeVacation)

            Dim EmployeeVacations = GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)

            Dim EmployeeVacationsList = (From EV In EmployeeVacations _
             Where EV.AddedBySystem = False _
             AndAlso EV.Posted = False _
             AndAlso EV.AdjustmentFlag = "A" _
             AndAlso RetractDate >= EV.StartDate _
             AndAlso RetractDate <= EV.EndDate _
             And EV.AddedByTK = False).ToList

            Return EmployeeVacationsList

        End Function

        ''' <summary>
        ''' Appends the attendance-sheet, HR-sheet, credit-sheet and adjustment selections in that
        ''' order, concatenating the lists as returned with no de-duplication between them.
        ''' </summary>
        Private Function GetEmployeeVacationForTerminationRetract(ByVal Employee As Employee, ByVal RetractDate As Date) As List(Of EmployeeVacation)

            Dim EmpVacsForTermination = GetEmployeeVacationsForAttendanceSheetRetract(Employee, RetractDate)

            EmpVacsForTermination.AddRange(GetEmployeeVacationsForHRSheetRetract(Employee, RetractDate))

            EmpVacsForTermination.AddRange(GetEmployeeVacationsForCreditSheetRetract(Employee, RetractDate))

            EmpVacsForTermination.AddRange(GetEmployeeVacationsForAdjustmentRetract(Employee, RetractDate))

            Return EmpVacsForTermination

        End Function

        ''' <summary>
        ''' Each vacation is first removed from Employee.EmployeeVacations, and it comes back only
        ''' as split pieces when it extends past either end of the retract period, so a vacation
        ''' lying wholly inside the period is dropped. Example: a vacation from the 1st to the 5th,
        ''' retract date the 3rd, period starting on the 2nd. Days 1, 2, 4 and 5 remain and are
        ''' grouped into two new records, 1–2 and 4–5.
        ''' </summary>
        Private Sub RetractEmployeeVacations(ByVal STManager As Raldano.Daltedex.Interfaces.ST.IST, ByVal Employee As Employee, ByVal EmployeeVacations As List(Of EmployeeVacation), ByVal RetractDate As Date, ByVal RetractPeriodStartDate As DateTime, ByVal RetractPeriodEndDate As DateTime)

            ' VacEndDate, VacationTypeCode, VacDays and AdjacentDaysCounter carry the previous
            ' day's state between iterations of the inner loop and are reset after each vacation.
            Dim DatesList As New List(Of DateTime)
            Dim VacDays As Long
            Dim VacationTypeCode As String = ""
            Dim VacEndDate As New Date
            Dim CurrentVacEndDate As Date
            Dim AdjacentDaysCounter As Integer
            Dim NewEmployeeVacation As New EmployeeVacation

            For i As Integer = 0 To EmployeeVacations.Count - 1

                Dim ev As New EmployeeVacation

                DatesList.Clear()

                ' Builds an inclusive day list: a vacation from the 1st to the 3rd gives j = 0, 1,
                ' 2 and three dates. EndDate must have a value here.
                For j As Integer = 0 To DateDiff(DateInterval.Day, EmployeeVacations(i).StartDate, EmployeeVacations(i).EndDate.Value)

                    DatesList.Add(DateAdd(DateInterval.Day, j, EmployeeVacations(i).StartDate))

                Next

                ev = EmployeeVacations(i)

                ' Matches the record in the employee's own collection by its key fields;
                ' SingleOrDefault throws if more than one record shares these values.
                Dim CurrentEmployeeVacation = (From EV1 In Employee.EmployeeVacations Where EV1.ClusterCode = ev.ClusterCode _
                                              AndAlso EV1.PropertyCode = ev.PropertyCode _
                                              AndAlso EV1.EmployeeNumber = ev.EmployeeNumber _
                                              AndAlso EV1.VacationTypeCode = ev.VacationTypeCode _
                                              AndAlso EV1.StartDate = ev.StartDate _
                                              AndAlso EV1.EndDate = ev.EndDate).SingleOrDefault

                Employee.EmployeeVacations.Remove(CurrentEmployeeVacation)

                ' Only vacations crossing a boundary of the retract period are rebuilt; the others
                ' stay removed.
                If EmployeeVacations(i).EndDate > RetractPeriodEndDate OrElse EmployeeVacations(i).StartDate < RetractPeriodStartDate Then

                    ' Dropping the retract date splits the range, so the day after it is two days
                    ' past the previous kept day and starts a new record.
                    DatesList.Remove(RetractDate)

                    For j As Integer = 0 To DatesList.Count - 1

                        CurrentVacEndDate = DatesList(j)

                        ' On the first kept day VacEndDate is still the default date, so VacDays
                        ' keeps its reset value. Because VacationTypeCode is also empty, the Else
                        ' branch opens a new record.
                        If VacEndDate <> Nothing Then
                            VacDays = DateDiff(DateInterval.Day, VacEndDate, DatesList(j))
                        End If

                        ' A day exactly one day after the previous kept day, with the same type,
                        ' extends the current record instead of opening a new one.
                        If ev.VacationTypeCode = VacationTypeCode And VacDays = 1 Then
                            AdjacentDaysCounter = AdjacentDaysCounter + 1

                            Dim PreviousDay = DateAdd(DateInterval.Day, -1 * AdjacentDaysCounter, DatesList(j))

                            NewEmployeeVacation.EndDate = DatesList(j)
                            ' Vacation days are recomputed over the whole span each time the end
                            ' date moves, so the final value covers the full contiguous run.
                            NewEmployeeVacation.VacationDays = GetEmployeeVacationDays(ev.ClusterCode, ev.PropertyCode, ev.EmployeeNumber, ev.VacationTypeCode, NewEmployeeVacation.StartDate, NewEmployeeVacation.EndDate, False)

                        Else
                            ' Starts a fresh single-day record after a gap. It copies the
                            ' original's descriptive fields but is reset to unposted, not
                            ' system-added and with no pay month. It is added to the collection at
                            ' once, so later extensions change this same object.
                            NewEmployeeVacation = New EmployeeVacation
                            NewEmployeeVacation.ClusterCode = ev.ClusterCode
                            NewEmployeeVacation.PropertyCode = ev.PropertyCode
                            NewEmployeeVacation.EmployeeNumber = ev.EmployeeNumber
                            NewEmployeeVacation.VacationTypeCode = ev.VacationTypeCode
                            NewEmployeeVacation.StartDate = DatesList(j)
                            NewEmployeeVacation.EndDate = DatesList(j)
                            NewEmployeeVacation.VacationDays = GetEmployeeVacationDays(ev.ClusterCode, ev.PropertyCode, ev.EmployeeNumber, ev.VacationTypeCode, NewEmployeeVacation.StartDate, NewEmployeeVacation.EndDate, False)
                            NewEmployeeVacation.AddedBySystem = False
                            NewEmployeeVacation.AddedByTK = ev.AddedByTK
                            NewEmployeeVacation.Posted = False
                            NewEmployeeVacation.PayMonth = Nothing
                            NewEmployeeVacation.Credit = ev.Credit
                            NewEmployeeVacation.AdjustmentFlag = ev.AdjustmentFlag
                            NewEmployeeVacation.VacationDescription = ev.VacationDescription
                            NewEmployeeVacation.DocumentNumber = ev.DocumentNumber
                            NewEmployeeVacation.TKPostingID = ev.TKPostingID
                            Employee.EmployeeVacations.Add(NewEmployeeVacation)
                            AdjacentDaysCounter = 0
                        End If

                        VacationTypeCode = ev.VacationTypeCode
                        VacEndDate = DatesList(j)
                    Next

                    ' Resetting here keeps one vacation's last day from joining the first day of
                    ' the next vacation in the list.
                    VacationTypeCode = ""
                    VacEndDate = Nothing
                    VacDays = Nothing
                    AdjacentDaysCounter = 0
                End If
            Next

        End Sub

        ''' <summary>
        ''' Retracts only the vacations chosen by the attendance-sheet selector.
        ''' </summary>
        Private Sub RetractEmployeeAttendanceSheet(ByVal STManager As Raldano.Daltedex.Interfaces.ST.IST, ByVal Employee As Employee, ByVal RetractDate As Date, ByVal RetractPeriodStartDate As DateTime, ByVal RetractPeriodEndDate As DateTime)

            Dim EmpVacs = GetEmployeeVacationsForAttendanceSheetRetract(Employee, RetractDate)

            RetractEmployeeVacations(STManager, Employee, EmpVacs, RetractDate, RetractPeriodStartDate, RetractPeriodEndDate)

        End Sub

        ''' <summary>
        ''' Same flow as the attendance-sheet retract, using the HR-sheet selection.
        ''' </summary>
        Private Sub RetractEmployeeHRSheet(ByVal STManager As Raldano.Daltedex.Interfaces.ST.IST, ByVal Employee As Employee, ByVal RetractDate As Date, ByVal RetractPeriodStartDate As DateTime, ByVal RetractPeriodEndDate As DateTime)

            Dim EmpVacs = GetEmployeeVacationsForHRSheetRetract(Employee, RetractDate)

            RetractEmployeeVacations(STManager, Employee, EmpVacs, RetractDate, RetractPeriodStartDate, RetractPeriodEndDate)

        End Sub

        ''' <summary>
        ''' Same flow as the attendance-sheet retract, using the credit-sheet selection.
        ''' </summary>
        Private Sub RetractEmployeeCreditSheet(ByVal STManager As Raldano.Daltedex.Interfaces.ST.IST, ByVal Employee As Employee, ByVal RetractDate As Date, ByVal RetractPeriodStartDate As DateTime, ByVal RetractPeriodEndDate As DateTime)

            Dim EmpVacs = GetEmployeeVacationsForCreditSheetRetract(Employee, RetractDate)

            RetractEmployeeVacations(STManager, Employee, EmpVacs, RetractDate, RetractPeriodStartDate, RetractPeriodEndDate)

        End Sub

        ''' <summary>
        ''' Applies the split-and-remove logic to the combined selection from all four selectors, so
        ''' a termination retract covers every source in one pass.
        ''' </summary>
        Private Sub RetractEmployeeVacationsForTermination(ByVal STManager As Raldano.Daltedex.Interfaces.ST.IST, ByVal Employee As Employee, ByVal RetractDate As Date, ByVal RetractPeriodStartDate As DateTime, ByVal RetractPeriodEndDate As DateTime)

            Dim EmpVacsForTermination = GetEmployeeVacationForTerminationRetract(Employee, RetractDate)

            RetractEmployeeVacations(STManager, Employee, EmpVacsForTermination, RetractDate, RetractPeriodStartDate, RetractPeriodEndDate)

        End Sub

        ''' <summary>
        ''' Only StartDate is checked for a public holiday or scheduled off day; EndDate is used
        ''' only when attendance sheet properties are reapplied.
        ''' </summary>
        Private Sub HandleOffDaysAndPublicDaysAttendance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal Commit As Boolean)

            Dim NoOfHours As Decimal?
            Dim TKDailySheetProp As New TKDailySheetPrst(DataContext)
            Dim PublicDayExist As Boolean = False
            Dim OffDayExist As Boolean = False

            Dim CurrentProperty = GetST().GetProperty(ClusterCode, PropertyCode)

            ' The holiday check uses the codes of the property returned by GetProperty rather than
            ' the raw arguments.
            If GetTK().PublicHolidayExists(CurrentProperty.ClusterCode, CurrentProperty.PropertyCode, StartDate) Then

                PublicDayExist = True

            End If

            If GetTK().EmployeeHasScheduledOffDay(ClusterCode, PropertyCode, EmployeeNumber, StartDate) Then

                OffDayExist = True

            End If

            ' If the day is neither a holiday nor an off day, nothing is changed.
            If PublicDayExist Or OffDayExist Then

                ' Looks for a credited "D" vacation with an end date whose range contains
                ' StartDate, reading straight from the data context.
                Dim VacationsList = (From X In DataContext.EmployeeVacations
                                    Where X.ClusterCode = ClusterCode _
                                    And X.PropertyCode = PropertyCode _
                                    And X.EmployeeNumber = EmployeeNumber _
                                    And X.AdjustmentFlag = "D" _
                                    AndAlso X.Credit = True _
                                    AndAlso X.EndDate.HasValue _
                                    AndAlso StartDate >= X.StartDate And StartDate <= X.EndDate).ToList

                ' With no such vacation, the day's timekeeping sheet is reset, but only when it
                ' exists and is neither approved nor posted. A missing sheet leaves
                ' UpdateTKDailySheet False, so nothing is dereferenced.
                If VacationsList.Count = 0 Then

                    Dim TKDailySheet As New TKDailySheet

                    TKDailySheet = GetTK().GetTKDailySheet(ClusterCode, PropertyCode, EmployeeNumber, StartDate)

                    Dim UpdateTKDailySheet As Boolean = True

                    If TKDailySheet IsNot Nothing AndAlso TKDailySheet.Approved = False AndAlso TKDailySheet.Posted = False Then

                        UpdateTKDailySheet = True

                    Else

                        UpdateTKDailySheet = False

                    End If

                    If UpdateTKDailySheet Then

                        ' NoOfHours is never assigned, so these fields are cleared to Nothing.
                        TKDailySheet.LateArrivalHours = NoOfHours
                        TKDailySheet.SkipHours = NoOfHours
                        TKDailySheet.EarlyDepartureHours = NoOfHours
                        TKDailySheet.EarlyArrivalHours = NoOfHours
                        TKDailySheet.ExtendedHours = NoOfHours
                        TKDailySheet.LateDepartureHours = NoOfHours
                        TKDailySheet.ExtraHours = NoOfHours
                        TKDailySheet.DeductedHours = NoOfHours

                        ' After clearing, ExtraHours is overwritten with ApprovedHours, so the
                        ' whole approved time counts as extra on a holiday or off day.
                        TKDailySheet.ExtraHours = TKDailySheet.ApprovedHours

                        TKDailySheetProp.Update(TKDailySheet, False)

                    End If

                Else

                    ' When a credited vacation covers the day, the pay month for StartDate is
                    ' looked up and attendance sheet properties are reapplied from StartDate to
                    ' EndDate. Commit is passed on only in this branch.
                    Dim PayMonth = GetST().GetFakePayrollMonth(ClusterCode, PropertyCode, StartDate).PayMonth
                    GetTK().SetAttendenceSheetProperities(ClusterCode, PropertyCode, PayMonth, StartDate, EndDate, EmployeeNumber, Nothing, Commit)

                End If
            End If

        End Sub

#End Region

#End Region

    End Class

End Namespace
