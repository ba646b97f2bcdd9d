' Retracts one day, pmDate, from an employee's unposted vacation rows that were not added by the
' system. Each row covering that day is removed from DataContext. When the row reaches out to
' ToDate or FromDate, its other days are written back as new rows, each covering one run of
' consecutive days. Mode picks which rows take part: AT, HR and CR each make one pass over one
' kind of row. TR makes four passes in turn, over TK rows with flag N, other rows with flag N,
' rows with flag D and rows with flag A. All changes are staged as Remove and Add calls on
' DataContext.EmployeeVacations, and this method itself does not save them.
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.HR

    Partial Public Class HR
        Inherits Base.BusinessManagerBase
        Implements Interfaces.HR.IHR

        ''' <summary>
        ''' FromDate and ToDate only decide whether a row's remaining days are rebuilt, and pmDate
        ''' is the single day taken out. The run state declared in each branch
        ''' (CurrentVacationTypeCode, CurrentVacationDate, VacationDays, CountindexDate) carries
        ''' from one listed day to the next and is cleared after each row.
        ''' </summary>
        Private Sub RetractVacations(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, pmDate As Date, FromDate As Date, ToDate As Date, Commit As Boolean, Mode As String)

            ' Credit and AdjustmentFlag are copied onto every row this method adds. They stay
            ' False and N unless a Mode case or a TR pass sets them.
            Dim Credit As Boolean
            Dim AdjustmentFlag As String = "N"

            ' Every qResult in this method, including the ones rebuilt in the TR passes, is drawn
            ' from this one result.
            Dim EmployeeVacations_Result = GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber)

            ' Keeps rows whose date range contains pmDate and that are neither system-added nor
            ' posted; for a row from 1 to 5 March, a pmDate of 3 March matches and 6 March does
            ' not. qResult is a deferred query, so every later Count and ToList call evaluates it
            ' again over EmployeeVacations_Result.
            Dim qResult = From EV In EmployeeVacations_Result
                          Where
                          pmDate >= EV.StartDate And pmDate <= EV.EndDate And
                          EV.AddedBySystem = False And EV.Posted = False

            ' Shared by all passes, it holds the row most recently started, so that a following
            ' consecutive day can widen that row's EndDate and VacationDays instead of adding
            ' another row.
            Dim RetractVacation As New EmployeeVacation

            ' TR is handled in the Else part, since it retracts every kind of row in turn instead
            ' of one kind.
            If Mode <> "TR" Then
                ' Each case narrows qResult by AdjustmentFlag and by whether TK added the row. For
                ' any Mode other than AT, HR and CR no case matches, so qResult keeps rows of
                ' every flag and source, Credit stays False and AdjustmentFlag stays N.
                Select Case Mode
                    ' AT covers rows with flag N that TK added, and its rebuilt rows get AddedByTK
                    ' True further down.
                    Case "AT"
                        qResult = From EV In qResult Where EV.AdjustmentFlag = "N" And EV.AddedByTK = True
                        Credit = False
                        AdjustmentFlag = "N"
                    ' HR covers the same flag N rows, but only those TK did not add.
                    Case "HR"
                        qResult = From EV In qResult Where EV.AdjustmentFlag = "N" And EV.AddedByTK <> True
                        Credit = False
                        AdjustmentFlag = "N"
                    ' CR covers flag D rows not added by TK. Its rebuilt rows are marked Credit,
                    ' and their day counts are scaled by the type's CreditFactor instead of being
                    ' negative.
                    Case "CR"
                        qResult = From EV In qResult Where EV.AdjustmentFlag = "D" And EV.AddedByTK <> True
                        Credit = True
                        AdjustmentFlag = "D"
                End Select

                ' Holds each calendar day the current row spans; it is cleared and refilled for
                ' every row.
                Dim ListofAllRetractDays As New List(Of Date)
                Dim CurrentVacationTypeCode As String = ""
                Dim CurrentVacationDate As Date = Nothing
                ' VacationDays is the gap in days between the current listed day and the previous
                ' one, so 1 means consecutive. CountindexDate counts the days merged after the
                ' first day of the current run, so a run holds CountindexDate + 1 days.
                Dim VacationDays As Long
                Dim CountindexDate As Integer
                Dim CurrentVacationDays As Decimal

                ' Each row is handled on its own: its stored copy is removed and, when the date
                ' test passes, its remaining days are re-added as new rows.
                For RecNumber = 0 To qResult.ToList.Count - 1
                    Dim CurrentVacation As EmployeeVacation
                    ' DateDiff counts whole days, so a row from 1 to 5 March gives 4 and the loop
                    ' below lists 5 days, both ends included; a one-day row lists only its start
                    ' date.
                    Dim intTotalDays As Integer = DateDiff(DateInterval.Day, qResult.ToList(RecNumber).StartDate, qResult.ToList(RecNumber).EndDate.Value)
                    ListofAllRetractDays.Clear()
                    For Index = 0 To intTotalDays
                        ListofAllRetractDays.Add(DateAdd(DateInterval.Day, Index, qResult.ToList(RecNumber).StartDate))
                    Next

                    CurrentVacation = New EmployeeVacation
                    CurrentVacation = qResult.ToList(RecNumber)

                    ' Finds the stored row by cluster, property, employee, flag, vacation type and
                    ' start date and takes the first match, so if two stored rows share all of
                    ' these, only one of them is removed.
                    Dim RemovedVacation As EmployeeVacation = (From x In DataContext.EmployeeVacations
                                                               Where
                                                               x.ClusterCode = CurrentVacation.ClusterCode AndAlso
                                                               x.PropertyCode = CurrentVacation.PropertyCode AndAlso
                                                               x.EmployeeNumber = CurrentVacation.EmployeeNumber AndAlso
                                                               x.AdjustmentFlag = CurrentVacation.AdjustmentFlag AndAlso
                                                               x.VacationTypeCode = CurrentVacation.VacationTypeCode And
                                                               x.StartDate = CurrentVacation.StartDate).FirstOrDefault
                    ' The removal is only staged on DataContext, and the row's days come back only
                    ' through the Add calls below.
                    DataContext.EmployeeVacations.Remove(RemovedVacation)

                    ' Only a row reaching to or past ToDate, or starting on or before FromDate,
                    ' gets its other days written back; a row lying wholly inside the period is
                    ' simply dropped. With FromDate 1 March and ToDate 31 March, a row from 28
                    ' March to 2 April is rebuilt, while one from 10 to 12 March is dropped. These
                    ' tests are inclusive, whereas the TR passes use strict ones.
                    If qResult.ToList(RecNumber).EndDate >= ToDate Or qResult.ToList(RecNumber).StartDate <= FromDate Then

                        ' Remove compares the whole Date value, so it only matches a listed day
                        ' with the same time of day as pmDate. For a row from 1 to 5 March and
                        ' pmDate 3 March the list becomes 1, 2, 4, 5.
                        ListofAllRetractDays.Remove(pmDate)
                        ' Looked up once per row: its VacationTypeCode drives the run test and its
                        ' CreditFactor the CR day count.
                        Dim VacationType As VacationType = GetST().GetVacationType(ClusterCode, PropertyCode, CurrentVacation.VacationTypeCode)
                        ' Walks the remaining days in order, building runs of consecutive days.
                        ' For the list 1, 2, 4, 5 March this yields two rows, 1 to 2 March and 4
                        ' to 5 March, each with VacationDays -2, or 2 times CreditFactor in CR.
                        For DateIndex = 0 To ListofAllRetractDays.Count - 1
                            'Call the previous retract Date 
                            Dim RetractDate As Date = ListofAllRetractDays(DateIndex)

                            'If the record has the same start date of the previos date and the vacation type is the same then the 
                            'record has mulitiple days so we need to add these days to the current record 
                            If CurrentVacationDate <> Nothing Then
                                ' Nothing for a Date is its minimum value, so the gap is only
                                ' measured once a previous day has been seen. On a row's first day
                                ' VacationDays keeps the 0 left by the reset, which sends that day
                                ' to the new-row branch.
                                VacationDays = DateDiff(DateInterval.Day, CurrentVacationDate, ListofAllRetractDays(DateIndex))
                            End If

                            ' A day joins the current run when it has the same type as the
                            ' previous day and falls exactly one day later. Because the type is
                            ' looked up once per row and the type code is cleared between rows,
                            ' this only joins days within one row.
                            If VacationType.VacationTypeCode = CurrentVacationTypeCode And VacationDays = 1 Then
                                CountindexDate += 1
                                Dim VacationStartDate As Date = DateAdd(DateInterval.Day, -1 * CountindexDate, ListofAllRetractDays(DateIndex))

                                ' In CR the run's day count is days times CreditFactor, so a 3-day
                                ' run with a factor of 1.5 gives 4.5; in the other modes the same
                                ' run gives -3.
                                If Mode = "CR" Then
                                    CurrentVacationDays = (CountindexDate + 1) * VacationType.CreditFactor
                                Else
                                    'Note we will store the vacation days as negative value so the value of CurrentVacationDays should below zero
                                    CurrentVacationDays = -1 * (CountindexDate + 1)
                                End If
                                'Update the end date with the end date of the previous vacation which was retracted 
                                RetractVacation.EndDate = ListofAllRetractDays(DateIndex)
                                ' RetractVacation is the same object already passed to Add, so
                                ' these assignments widen the pending row rather than create a new
                                ' one.
                                RetractVacation.VacationDays = CurrentVacationDays
                            Else

                                ' A run's first day counts as one day: CreditFactor in CR, -1
                                ' otherwise.
                                If Mode = "CR" Then
                                    CurrentVacationDays = 1 * VacationType.CreditFactor
                                Else
                                    CurrentVacationDays = -1
                                End If

                                ' In this branch a new row is started for the first entry of the
                                ' day list and for every entry that does not follow the one
                                ' before it.
                                If DateIndex = 0 OrElse VacationDays <> 1 Then
                                    ' Each new row covers just this day, and later consecutive
                                    ' days extend it through the branch above.
                                    RetractVacation = New EmployeeVacation
                                    RetractVacation.ClusterCode = ClusterCode
                                    RetractVacation.PropertyCode = PropertyCode
                                    RetractVacation.EmployeeNumber = EmployeeNumber
                                    RetractVacation.VacationDays = CurrentVacationDays
                                    RetractVacation.VacationTypeCode = VacationType.VacationTypeCode
                                    RetractVacation.AddedBySystem = False
                                    ' Only AT rebuilds rows as TK rows; HR, CR and any other mode
                                    ' write False.
                                    RetractVacation.AddedByTK = IIf(Mode = "AT", True, False)
                                    RetractVacation.Posted = False
                                    RetractVacation.PayMonth = Nothing
                                    RetractVacation.Credit = Credit
                                    RetractVacation.AdjustmentFlag = AdjustmentFlag
                                    RetractVacation.StartDate = ListofAllRetractDays(DateIndex)
                                    RetractVacation.EndDate = ListofAllRetractDays(DateIndex)

                                    DataContext.EmployeeVacations.Add(RetractVacation)
                                    ' Starts the count for the new run: the next consecutive day
                                    ' makes it 1 and the row's days 2, or -2.
                                    CountindexDate = 0
                                End If
                            End If
                            ' Remembered for the next day's gap and type test.
                            CurrentVacationTypeCode = VacationType.VacationTypeCode
                            CurrentVacationDate = ListofAllRetractDays(DateIndex)
                        Next
                        ' Cleared after each row, so the row's last run cannot be extended by the
                        ' first day of the next row, even when that row starts the next day with
                        ' the same type.
                        CurrentVacationTypeCode = ""
                        CurrentVacationDate = Nothing
                        VacationDays = 0
                        CountindexDate = 0
                    End If
                Next
            Else
                'This case is only for moving the vacation in TK regarding the retract of the date
                Dim RetractDate As Date

                ' The first TR pass takes rows TK added with flag N. Unlike AT, its re-added rows
                ' also copy DocumentNumber, TKPostingID and VacationDescription from the row they
                ' replace.
                qResult = From EV In qResult Where EV.AdjustmentFlag = "N" And EV.AddedByTK = True
                Credit = False
                AdjustmentFlag = "N"

                Dim ListofAllRetractDays As New List(Of Date)
                Dim CurrentVacationTypeCode As String = ""
                Dim CurrentVacationDate As Date = Nothing
                Dim VacationDays As Long
                Dim CountindexDate As Integer
                Dim CurrentVacationDays As Decimal

                ' qResult.Count evaluates the query once for the bound, and each ToList(RecNumber)
                ' below evaluates it again, so RecNumber indexes a list rebuilt each time from
                ' EmployeeVacations_Result.
                For RecNumber = 0 To qResult.Count - 1
                    Dim CurrentVacation As EmployeeVacation
                    CurrentVacation = New EmployeeVacation
                    CurrentVacation = qResult.ToList(RecNumber)

                    Dim intTotalDays As Integer = DateDiff(DateInterval.Day, qResult.ToList(RecNumber).StartDate, qResult.ToList(RecNumber).EndDate.Value)
                    ListofAllRetractDays.Clear()
                    For Index = 0 To intTotalDays
                        ListofAllRetractDays.Add(DateAdd(DateInterval.Day, Index, qResult.ToList(RecNumber).StartDate))
                    Next

                    ' Here the row to remove is picked from the in-memory result rather than from
                    ' DataContext. It matches cluster, property, employee, flag and start date but
                    ' not vacation type, so rows sharing those values all resolve to the first one
                    ' listed.
                    Dim RemovedVacation As EmployeeVacation = qResult.ToList.Where(Function(delegated) delegated.ClusterCode = CurrentVacation.ClusterCode And delegated.PropertyCode = CurrentVacation.PropertyCode And delegated.EmployeeNumber = CurrentVacation.EmployeeNumber And delegated.AdjustmentFlag = CurrentVacation.AdjustmentFlag And delegated.StartDate = CurrentVacation.StartDate).FirstOrDefault
                    'Remove the parent record so we can change the end date for this record 
                    DataContext.EmployeeVacations.Remove(RemovedVacation)

                    ' These tests are strict: a row ending exactly on ToDate or starting exactly
                    ' on FromDate is not rebuilt in the TR passes, unlike in the other modes.
                    If CurrentVacation.EndDate > ToDate Or CurrentVacation.StartDate < FromDate Then

                        ' A row covering only pmDate leaves an empty list here, so nothing is
                        ' re-added for it.
                        ListofAllRetractDays.Remove(pmDate)
                        Dim VacationType As VacationType = GetST().GetVacationType(ClusterCode, PropertyCode, CurrentVacation.VacationTypeCode)
                        For DateIndex = 0 To ListofAllRetractDays.Count - 1
                            'Call the previous retract Date 
                            RetractDate = ListofAllRetractDays(DateIndex)

                            'If the record has the same start date of the previos date and the vacation type is the same then the 
                            'record has mulitiple days so we need to add these days to the current record 
                            If CurrentVacationDate <> Nothing Then
                                VacationDays = DateDiff(DateInterval.Day, CurrentVacationDate, ListofAllRetractDays(DateIndex))
                            End If

                            ' Same run test as in the other modes, and the day count in this pass
                            ' is always negative.
                            If VacationType.VacationTypeCode = CurrentVacationTypeCode And VacationDays = 1 Then
                                CountindexDate += 1
                                Dim VacationStartDate As Date = DateAdd(DateInterval.Day, -1 * CountindexDate, ListofAllRetractDays(DateIndex))

                                'Note we will store the vacation days as negative value so the value of CurrentVacationDays should below zero
                                CurrentVacationDays = -1 * (CountindexDate + 1)

                                ' This widens whatever object RetractVacation last held. When the
                                ' check below added nothing for the run's first day, that is still
                                ' an earlier row or the object created before the branches.
                                RetractVacation.EndDate = ListofAllRetractDays(DateIndex)
                                RetractVacation.VacationDays = CurrentVacationDays
                            Else
                                ' Unlike the other modes, every first-of-run day here goes through
                                ' the stored-row check below instead of a DateIndex test.
                                CurrentVacationDays = -1

                                ' The new-row check covers only stored rows for this employee and
                                ' flag starting on this day, other than the row just removed; the
                                ' vacation type is not compared.
                                ' The query runs against the database, so rows added through
                                ' DataContext and not yet saved are not counted.
                                Dim querVacation = From x In DataContext.EmployeeVacations
                                                   Where
                                    x.ClusterCode = ClusterCode And
                                    x.PropertyCode = PropertyCode And
                                    x.EmployeeNumber = EmployeeNumber And
                                    x.AdjustmentFlag = AdjustmentFlag And
                                    x.StartDate = RetractDate

                                'Sometime the system will try to delete a record which is already deleted 
                                'to avoide that we need to check if the records already delete or not 
                                If querVacation.ToList.Where(Function(v) v IsNot RemovedVacation).Count = 0 Then
                                    ' Reached only when no other stored row with this flag starts
                                    ' on this day. When one does, nothing is added and
                                    ' CountindexDate keeps counting from the previous run.
                                    RetractVacation = New EmployeeVacation
                                    RetractVacation.ClusterCode = ClusterCode
                                    RetractVacation.PropertyCode = PropertyCode
                                    RetractVacation.EmployeeNumber = EmployeeNumber
                                    RetractVacation.VacationDays = CurrentVacationDays
                                    RetractVacation.VacationTypeCode = VacationType.VacationTypeCode
                                    ' Carries DocumentNumber and TKPostingID of the replaced row
                                    ' over to each piece, so every split piece keeps the same
                                    ' TKPostingID.
                                    RetractVacation.DocumentNumber = CurrentVacation.DocumentNumber
                                    RetractVacation.TKPostingID = CurrentVacation.TKPostingID
                                    RetractVacation.VacationDescription = CurrentVacation.VacationDescription
                                    RetractVacation.AddedBySystem = False
                                    RetractVacation.AddedByTK = True
                                    RetractVacation.Posted = False
                                    RetractVacation.PayMonth = Nothing
                                    RetractVacation.Credit = Credit
                                    RetractVacation.AdjustmentFlag = AdjustmentFlag
                                    RetractVacation.StartDate = ListofAllRetractDays(DateIndex)
                                    RetractVacation.EndDate = ListofAllRetractDays(DateIndex)

                                    ' Added in place of the removed row. Both the Remove and this
                                    ' Add stay pending on DataContext.
                                    DataContext.EmployeeVacations.Add(RetractVacation)
                                    CountindexDate = 0
                                End If
                            End If
                            CurrentVacationTypeCode = VacationType.VacationTypeCode
                            CurrentVacationDate = ListofAllRetractDays(DateIndex)
                        Next
                        ' Reset per row, as in the other modes, so runs never merge across rows.
                        CurrentVacationTypeCode = ""
                        CurrentVacationDate = Nothing
                        VacationDays = 0
                        CountindexDate = 0
                    End If
                Next

                ' qResult is rebuilt here from the full list, so this pass does not depend on
                ' the filter applied at the start of the TR branch.
                qResult = From EV In EmployeeVacations_Result
                          Where
                          pmDate >= EV.StartDate And pmDate <= EV.EndDate And
                          EV.AddedBySystem = False And EV.Posted = False And
                          EV.AdjustmentFlag = "N" And EV.AddedByTK = False
                ' The second TR pass takes flag N rows not added by TK and rebuilds them with
                ' AddedByTK False and negative day counts. This matches HR mode except for the
                ' strict date tests and the stored-row check.
                Credit = False
                AdjustmentFlag = "N"

                ' The list and all run state are reset before each pass so nothing from the
                ' previous pass carries over; every branch sets CurrentVacationDays again before
                ' use.
                ListofAllRetractDays = New List(Of Date)
                CurrentVacationTypeCode = ""
                CurrentVacationDate = Nothing
                VacationDays = 0
                CountindexDate = 0
                CurrentVacationDays = 0

                For RecNumber = 0 To qResult.Count - 1
                    Dim CurrentVacation As EmployeeVacation
                    Dim intTotalDays As Integer = DateDiff(DateInterval.Day, qResult.ToList(RecNumber).StartDate, qResult.ToList(RecNumber).EndDate.Value)
                    ListofAllRetractDays.Clear()
                    For Index = 0 To intTotalDays
                        ListofAllRetractDays.Add(DateAdd(DateInterval.Day, Index, qResult.ToList(RecNumber).StartDate))
                    Next

                    CurrentVacation = New EmployeeVacation
                    CurrentVacation = qResult.ToList(RecNumber)

                    Dim RemovedVacation As EmployeeVacation = qResult.ToList.Where(Function(delegated) delegated.ClusterCode = CurrentVacation.ClusterCode And delegated.PropertyCode = CurrentVacation.PropertyCode And delegated.EmployeeNumber = CurrentVacation.EmployeeNumber And delegated.AdjustmentFlag = CurrentVacation.AdjustmentFlag And delegated.StartDate = CurrentVacation.StartDate).FirstOrDefault
                    'Remove the parent record so we can change the end date for this record 
                    DataContext.EmployeeVacations.Remove(RemovedVacation)

                    ' The same strict ToDate and FromDate test as in the first TR pass.
                    If qResult.ToList(RecNumber).EndDate > ToDate Or qResult.ToList(RecNumber).StartDate < FromDate Then

                        ListofAllRetractDays.Remove(pmDate)
                        Dim VacationType As VacationType = GetST().GetVacationType(ClusterCode, PropertyCode, qResult.ToList(RecNumber).VacationTypeCode)
                        For DateIndex = 0 To ListofAllRetractDays.Count - 1
                            'Call the previous retract Date 
                            RetractDate = ListofAllRetractDays(DateIndex)

                            If CurrentVacationDate <> Nothing Then
                                VacationDays = DateDiff(DateInterval.Day, CurrentVacationDate, ListofAllRetractDays(DateIndex))
                            End If

                            If VacationType.VacationTypeCode = CurrentVacationTypeCode And VacationDays = 1 Then
                                CountindexDate += 1
                                Dim VacationStartDate As Date = DateAdd(DateInterval.Day, -1 * CountindexDate, ListofAllRetractDays(DateIndex))

                                ' Negative count for the run, so a 4-day run stores -4.
                                CurrentVacationDays = -1 * (CountindexDate + 1)

                                RetractVacation.EndDate = ListofAllRetractDays(DateIndex)
                                RetractVacation.VacationDays = CurrentVacationDays
                            Else
                                CurrentVacationDays = -1

                                ' Only this pass compares the start date to RetractDate.Date,
                                ' which drops any time part of the listed day.
                                Dim querVacation = From x In DataContext.EmployeeVacations
                                                   Where
                                    x.ClusterCode = ClusterCode And
                                    x.PropertyCode = PropertyCode And
                                    x.EmployeeNumber = EmployeeNumber And
                                    x.AdjustmentFlag = AdjustmentFlag And
                                    x.StartDate = RetractDate.Date

                                'Sometime the system will try to delete a record which is already deleted 
                                'to avoide that we need to check if the records already delete or not 
                                If querVacation.ToList.Where(Function(v) v IsNot RemovedVacation).Count = 0 Then
                                    RetractVacation = New EmployeeVacation
                                    RetractVacation.ClusterCode = ClusterCode
                                    RetractVacation.PropertyCode = PropertyCode
                                    RetractVacation.EmployeeNumber = EmployeeNumber
                                    RetractVacation.VacationDays = CurrentVacationDays
                                    RetractVacation.VacationTypeCode = VacationType.VacationTypeCode
                                    RetractVacation.AddedBySystem = False
                                    ' AddedByTK is False here, so the pieces keep the non-TK
                                    ' source of the rows they replace.
                                    RetractVacation.AddedByTK = False
                                    RetractVacation.Posted = False
                                    RetractVacation.PayMonth = Nothing
                                    RetractVacation.Credit = Credit
                                    RetractVacation.AdjustmentFlag = AdjustmentFlag
                                    RetractVacation.StartDate = ListofAllRetractDays(DateIndex)
                                    RetractVacation.EndDate = ListofAllRetractDays(DateIndex)

                                    DataContext.EmployeeVacations.Add(RetractVacation)
                                    CountindexDate = 0
                                End If
                            End If
                            CurrentVacationTypeCode = VacationType.VacationTypeCode
                            CurrentVacationDate = ListofAllRetractDays(DateIndex)
                        Next
                        CurrentVacationTypeCode = ""
                        CurrentVacationDate = Nothing
                        VacationDays = 0
                        CountindexDate = 0
                    End If
                Next

                ' Rebuilds qResult from the full list, so no earlier filter in this branch applies.
                qResult = From EV In EmployeeVacations_Result
                          Where
                          pmDate >= EV.StartDate And pmDate <= EV.EndDate And
                          EV.AddedBySystem = False And EV.Posted = False And
                          EV.AdjustmentFlag = "D" And EV.AddedByTK = False
                ' The third TR pass takes flag D rows not added by TK. Its day counts are positive
                ' and scaled by CreditFactor as in CR mode, but Credit is written False on the
                ' rebuilt rows.
                Credit = False
                AdjustmentFlag = "D"

                ListofAllRetractDays = New List(Of Date)
                CurrentVacationTypeCode = ""
                CurrentVacationDate = Nothing
                VacationDays = 0
                CountindexDate = 0
                CurrentVacationDays = 0

                For RecNumber = 0 To qResult.Count - 1
                    Dim CurrentVacation As EmployeeVacation
                    Dim intTotalDays As Integer = DateDiff(DateInterval.Day, qResult.ToList(RecNumber).StartDate, qResult.ToList(RecNumber).EndDate.Value)
                    ListofAllRetractDays.Clear()
                    For Index = 0 To intTotalDays
                        ListofAllRetractDays.Add(DateAdd(DateInterval.Day, Index, qResult.ToList(RecNumber).StartDate))
                    Next

                    CurrentVacation = New EmployeeVacation
                    CurrentVacation = qResult.ToList(RecNumber)

                    Dim RemovedVacation As EmployeeVacation = qResult.ToList.Where(Function(delegated) delegated.ClusterCode = CurrentVacation.ClusterCode And delegated.PropertyCode = CurrentVacation.PropertyCode And delegated.EmployeeNumber = CurrentVacation.EmployeeNumber And delegated.AdjustmentFlag = CurrentVacation.AdjustmentFlag And delegated.StartDate = CurrentVacation.StartDate).FirstOrDefault
                    'Remove the parent record so we can change the end date for this record 
                    DataContext.EmployeeVacations.Remove(RemovedVacation)

                    If qResult.ToList(RecNumber).EndDate > ToDate Or qResult.ToList(RecNumber).StartDate < FromDate Then

                        ListofAllRetractDays.Remove(pmDate)
                        Dim VacationType As VacationType = GetST().GetVacationType(ClusterCode, PropertyCode, qResult.ToList(RecNumber).VacationTypeCode)
                        For DateIndex = 0 To ListofAllRetractDays.Count - 1
                            'Call the previous retract Date 
                            RetractDate = ListofAllRetractDays(DateIndex)

                            If CurrentVacationDate <> Nothing Then
                                VacationDays = DateDiff(DateInterval.Day, CurrentVacationDate, ListofAllRetractDays(DateIndex))
                            End If

                            If VacationType.VacationTypeCode = CurrentVacationTypeCode And VacationDays = 1 Then
                                CountindexDate += 1
                                Dim VacationStartDate As Date = DateAdd(DateInterval.Day, -1 * CountindexDate, ListofAllRetractDays(DateIndex))

                                ' A 3-day run with a CreditFactor of 2 stores 6.
                                CurrentVacationDays = (CountindexDate + 1) * VacationType.CreditFactor

                                RetractVacation.EndDate = ListofAllRetractDays(DateIndex)
                                RetractVacation.VacationDays = CurrentVacationDays
                            Else
                                ' The first day of a run counts CreditFactor alone.
                                CurrentVacationDays = 1 * VacationType.CreditFactor

                                ' Same stored-row check as in the earlier TR passes, here scoped
                                ' to flag D.
                                Dim querVacation = From x In DataContext.EmployeeVacations
                                                   Where
                                    x.ClusterCode = ClusterCode And
                                    x.PropertyCode = PropertyCode And
                                    x.EmployeeNumber = EmployeeNumber And
                                    x.AdjustmentFlag = AdjustmentFlag And
                                    x.StartDate = RetractDate

                                'Sometime the system will try to delete a record which is already deleted 
                                'to avoide that we need to check if the records already delete or not 
                                If querVacation.ToList.Where(Function(v) v IsNot RemovedVacation).Count = 0 Then
                                    RetractVacation = New EmployeeVacation
                                    RetractVacation.ClusterCode = ClusterCode
                                    RetractVacation.PropertyCode = PropertyCode
                                    RetractVacation.EmployeeNumber = EmployeeNumber
                                    RetractVacation.VacationDays = CurrentVacationDays
                                    RetractVacation.VacationTypeCode = VacationType.VacationTypeCode
                                    RetractVacation.AddedBySystem = False
                                    RetractVacation.AddedByTK = False
                                    RetractVacation.Posted = False
                                    RetractVacation.PayMonth = Nothing
                                    RetractVacation.Credit = Credit
                                    RetractVacation.AdjustmentFlag = AdjustmentFlag
                                    RetractVacation.StartDate = ListofAllRetractDays(DateIndex)
                                    RetractVacation.EndDate = ListofAllRetractDays(DateIndex)

                                    DataContext.EmployeeVacations.Add(RetractVacation)
                                    CountindexDate = 0
                                End If
                            End If
                            CurrentVacationTypeCode = VacationType.VacationTypeCode
                            CurrentVacationDate = ListofAllRetractDays(DateIndex)
                        Next
                        CurrentVacationTypeCode = ""
                        CurrentVacationDate = Nothing
                        VacationDays = 0
                        CountindexDate = 0
                    End If
                Next

                ' Rebuilds qResult from the full list, so no earlier filter in this branch applies.
                qResult = From EV In EmployeeVacations_Result
                          Where
                          pmDate >= EV.StartDate And pmDate <= EV.EndDate And
                          EV.AddedBySystem = False And EV.Posted = False And
                          EV.AdjustmentFlag = "A" And EV.AddedByTK = False
                ' The fourth TR pass takes flag A rows not added by TK. Credit is not set here; it
                ' is taken from each row in turn below.
                AdjustmentFlag = "A"

                ListofAllRetractDays = New List(Of Date)
                CurrentVacationTypeCode = ""
                CurrentVacationDate = Nothing
                VacationDays = 0
                CountindexDate = 0
                CurrentVacationDays = 0

                For RecNumber = 0 To qResult.Count - 1
                    Dim CurrentVacation As EmployeeVacation
                    ' Each rebuilt piece takes the Credit of the row it came from, so credit and
                    ' debit A rows can both be retracted in this pass.
                    Credit = qResult.ToList(RecNumber).Credit
                    CurrentVacation = New EmployeeVacation
                    CurrentVacation = qResult.ToList(RecNumber)

                    Dim intTotalDays As Integer = DateDiff(DateInterval.Day, qResult.ToList(RecNumber).StartDate, qResult.ToList(RecNumber).EndDate.Value)
                    ListofAllRetractDays.Clear()
                    For Index = 0 To intTotalDays
                        ListofAllRetractDays.Add(DateAdd(DateInterval.Day, Index, qResult.ToList(RecNumber).StartDate))
                    Next

                    Dim RemovedVacation As EmployeeVacation = qResult.ToList.Where(Function(delegated) delegated.ClusterCode = CurrentVacation.ClusterCode And delegated.PropertyCode = CurrentVacation.PropertyCode And delegated.EmployeeNumber = CurrentVacation.EmployeeNumber And delegated.AdjustmentFlag = CurrentVacation.AdjustmentFlag And delegated.StartDate = CurrentVacation.StartDate).FirstOrDefault
                    'Remove the parent record so we can change the end date for this record 
                    DataContext.EmployeeVacations.Remove(RemovedVacation)

                    ' The same strict date test as in the other TR passes.
                    If qResult.ToList(RecNumber).EndDate > ToDate Or qResult.ToList(RecNumber).StartDate < FromDate Then

                        ListofAllRetractDays.Remove(pmDate)
                        Dim VacationType As VacationType = GetST().GetVacationType(ClusterCode, PropertyCode, qResult.ToList(RecNumber).VacationTypeCode)
                        For DateIndex = 0 To ListofAllRetractDays.Count - 1
                            'Call the previous retract Date 
                            RetractDate = ListofAllRetractDays(DateIndex)

                            If CurrentVacationDate <> Nothing Then
                                VacationDays = DateDiff(DateInterval.Day, CurrentVacationDate, ListofAllRetractDays(DateIndex))
                            End If

                            If VacationType.VacationTypeCode = CurrentVacationTypeCode And VacationDays = 1 Then
                                CountindexDate += 1
                                Dim VacationStartDate As Date = DateAdd(DateInterval.Day, -1 * CountindexDate, ListofAllRetractDays(DateIndex))

                                ' The sign follows the source row's Credit: a 3-day run gives 3
                                ' for a credit row and -3 otherwise. CreditFactor is not applied
                                ' in this pass.
                                If qResult.ToList(RecNumber).Credit Then
                                    CurrentVacationDays = CountindexDate + 1
                                Else
                                    CurrentVacationDays = -1 * (CountindexDate + 1)
                                End If

                                RetractVacation.EndDate = ListofAllRetractDays(DateIndex)
                                RetractVacation.VacationDays = CurrentVacationDays
                            Else
                                ' The first day of a run counts 1 or -1 by the same rule.
                                If qResult.ToList(RecNumber).Credit Then
                                    CurrentVacationDays = 1
                                Else
                                    CurrentVacationDays = -1
                                End If

                                ' Same stored-row check as in the earlier TR passes, here scoped
                                ' to flag A.
                                Dim querVacation = From x In DataContext.EmployeeVacations
                                                   Where
                                    x.ClusterCode = ClusterCode And
                                    x.PropertyCode = PropertyCode And
                                    x.EmployeeNumber = EmployeeNumber And
                                    x.AdjustmentFlag = AdjustmentFlag And
                                    x.StartDate = RetractDate

                                'Sometime the system will try to delete a record which is already deleted 
                                'to avoide that we need to check if the records already delete or not 
                                If querVacation.ToList.Where(Function(v) v IsNot RemovedVacation).Count = 0 Then
                                    RetractVacation = New EmployeeVacation
                                    RetractVacation.ClusterCode = ClusterCode
                                    RetractVacation.PropertyCode = PropertyCode
                                    RetractVacation.EmployeeNumber = EmployeeNumber
                                    RetractVacation.VacationDays = CurrentVacationDays
                                    RetractVacation.VacationTypeCode = VacationType.VacationTypeCode
                                    RetractVacation.AddedBySystem = False
                                    RetractVacation.AddedByTK = False
                                    RetractVacation.Posted = False
                                    RetractVacation.PayMonth = Nothing
                                    ' This is the Credit of the current source row, set at the top
                                    ' of the loop, so pieces of one row all share it.
                                    RetractVacation.Credit = Credit
                                    RetractVacation.AdjustmentFlag = AdjustmentFlag
                                    RetractVacation.StartDate = ListofAllRetractDays(DateIndex)
                                    RetractVacation.EndDate = ListofAllRetractDays(DateIndex)

                                    DataContext.EmployeeVacations.Add(RetractVacation)
                                    CountindexDate = 0
                                End If
                            End If
                            CurrentVacationTypeCode = VacationType.VacationTypeCode
                            CurrentVacationDate = ListofAllRetractDays(DateIndex)
                        Next
                        ' This is the final per-row reset; after this pass the method returns with
                        ' all Remove and Add calls staged on DataContext.
                        CurrentVacationTypeCode = ""
                        CurrentVacationDate = Nothing
                        VacationDays = 0
                        CountindexDate = 0
                    End If
                Next
            End If
        End Sub
    End Class

End Namespace
