' Private members of the HR partial class that maintain employee vacation rows. RetractVacations
' and RetractEmployeeVacations take out one retract date from the vacation rows that cover it:
' each such row is removed and, when it reaches outside the retract period, its other days are
' added back as new rows, with consecutive days of one type merged into one row.
' HandleOffDaysAndPublicDaysAttendance adjusts a timekeeping daily sheet when the date is a public
' holiday or scheduled off day. PostEmployeeVacationRequest turns each line of a vacation request
' into an EmployeeVacation, splitting it through SplitEmployeeVacationBeforePosting when it
' crosses a cut-off, and then posts the workflow request. The remaining functions test overlap and
' balance, read vacations by payroll month and build a view with running balances. Row additions
' and removals are staged on the shared DataContext or on the Employee's collection.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.WFRequests
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR

    ''' <summary>
    ''' Private helpers of HR that 014's HR files call for vacations, their balances, retractions and the requests that post them; taken from the
    ''' Daltedex line's HR, which holds the same operations, in this line's types.
    ''' </summary>
    Partial Public Class HR

        ''' <summary>
        ''' Removes every unposted, user-entered vacation row of the employee that covers pmDate and
        ''' rebuilds the days the row still needs. Mode "AT", "HR" and "CR" each pick one kind of
        ''' row, and any other Mode value falls through with only the base filter. Mode "TR" runs
        ''' four passes in turn: TK-added "N" rows, other "N" rows, "D" rows, and "A" rows. A row
        ''' lying wholly inside FromDate..ToDate is only removed. Otherwise its days except pmDate
        ''' come back as new rows, with consecutive days merged.
        ''' </summary>
        Private Sub RetractVacations(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, pmDate As Date, FromDate As Date, ToDate As Date, Commit As Boolean, Mode As String)

            Dim Credit As Boolean
            Dim AdjustmentFlag As String = "N"

            ' Every pass below filters this one result. qResult stays a deferred query, so each
            ' qResult.ToList call runs the filter again, and RecNumber indexes into that fresh
            ' list.
            Dim EmployeeVacations_Result = GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber)

            ' Base filter: the row's StartDate..EndDate range contains pmDate, and the row is
            ' neither added by the system nor posted.
            Dim qResult = From EV In EmployeeVacations_Result
                          Where
                          pmDate >= EV.StartDate And pmDate <= EV.EndDate And
                          EV.AddedBySystem = False And EV.Posted = False

            ' Declared outside all loops so the merge branch can extend the row added most
            ' recently. It keeps that reference across records, and in the TR branch across passes
            ' too.
            Dim RetractVacation As New EmployeeVacation

            ' In the non-TR branch, Credit and AdjustmentFlag are copied onto every rebuilt row,
            ' and Mode "CR" also switches the day count from negative whole days to days times
            ' CreditFactor.
            If Mode <> "TR" Then
                Select Case Mode
                    ' Time-keeping rows: flag "N" rows added by TK. They are rebuilt as debits,
                    ' and only this mode marks the new rows AddedByTK.
                    Case "AT"
                        qResult = From EV In qResult Where EV.AdjustmentFlag = "N" And EV.AddedByTK = True
                        Credit = False
                        AdjustmentFlag = "N"
                    ' Flag "N" rows not added by TK, rebuilt as debits.
                    Case "HR"
                        qResult = From EV In qResult Where EV.AdjustmentFlag = "N" And EV.AddedByTK <> True
                        Credit = False
                        AdjustmentFlag = "N"
                    ' Flag "D" rows not added by TK, rebuilt as credits whose day counts are
                    ' scaled by the vacation type's CreditFactor.
                    Case "CR"
                        qResult = From EV In qResult Where EV.AdjustmentFlag = "D" And EV.AddedByTK <> True
                        Credit = True
                        AdjustmentFlag = "D"
                End Select

                ' Merge state. CurrentVacationDate and CurrentVacationTypeCode hold the last day
                ' kept. VacationDays holds the gap in days from that day. CountindexDate counts
                ' how many days have been merged onto the current row after its first day.
                Dim ListofAllRetractDays As New List(Of Date)
                Dim CurrentVacationTypeCode As String = ""
                Dim CurrentVacationDate As Date = Nothing
                Dim VacationDays As Long
                Dim CountindexDate As Integer
                Dim CurrentVacationDays As Decimal

                ' The loop bound is taken once here, and each qResult.ToList(RecNumber) below
                ' enumerates the query again.
                For RecNumber = 0 To qResult.ToList.Count - 1
                    Dim CurrentVacation As EmployeeVacation
                    ' Inclusive span. For example, a row from the 10th to the 14th gives a
                    ' DateDiff of 4, and the loop below lists 5 dates. EndDate.Value requires the
                    ' row to have an EndDate.
                    Dim intTotalDays As Integer = DateDiff(DateInterval.Day, qResult.ToList(RecNumber).StartDate, qResult.ToList(RecNumber).EndDate.Value)
                    ListofAllRetractDays.Clear()
                    For Index = 0 To intTotalDays
                        ListofAllRetractDays.Add(DateAdd(DateInterval.Day, Index, qResult.ToList(RecNumber).StartDate))
                    Next

                    CurrentVacation = New EmployeeVacation
                    CurrentVacation = qResult.ToList(RecNumber)

                    ' The tracked row is looked up again in DataContext by employee key, flag,
                    ' type and start date, so Remove works on the context's own entity.
                    Dim RemovedVacation As EmployeeVacation = (From x In DataContext.EmployeeVacations
                                                               Where
                                                               x.ClusterCode = CurrentVacation.ClusterCode AndAlso
                                                               x.PropertyCode = CurrentVacation.PropertyCode AndAlso
                                                               x.EmployeeNumber = CurrentVacation.EmployeeNumber AndAlso
                                                               x.AdjustmentFlag = CurrentVacation.AdjustmentFlag AndAlso
                                                               x.VacationTypeCode = CurrentVacation.VacationTypeCode And
                                                               x.StartDate = CurrentVacation.StartDate).FirstOrDefault
                    ' The original row is always removed. When the If below is false, nothing
                    ' replaces it, so a row lying inside the retract period simply disappears.
                    DataContext.EmployeeVacations.Remove(RemovedVacation)

                    ' This mode uses inclusive comparisons, so a row ending exactly on ToDate or
                    ' starting exactly on FromDate is also rebuilt. The TR passes use strict
                    ' comparisons.
                    If qResult.ToList(RecNumber).EndDate >= ToDate Or qResult.ToList(RecNumber).StartDate <= FromDate Then

                        ' Only pmDate leaves the list. Other days of FromDate..ToDate that this
                        ' row covers are re-added. For example, with 10th–14th and pmDate 12th,
                        ' the list becomes 10, 11, 13, 14.
                        ListofAllRetractDays.Remove(pmDate)
                        ' Read once per record. Because every day of a record has the same type,
                        ' after the first day only the day gap decides whether days merge.
                        Dim VacationType As VacationType = GetST().GetVacationType(ClusterCode, PropertyCode, CurrentVacation.VacationTypeCode)
                        For DateIndex = 0 To ListofAllRetractDays.Count - 1
                            'Call the previous retract Date 
                            Dim RetractDate As Date = ListofAllRetractDays(DateIndex)

                            'If the record has the same start date of the previos date and the vacation type is the same then the 
                            'record has mulitiple days so we need to add these days to the current record 
                            If CurrentVacationDate <> Nothing Then
                                ' A gap of 1 means the day directly follows the last day kept. For
                                ' example, going from the 11th to the 13th gives 2 because pmDate
                                ' was skipped, so a new row starts.
                                VacationDays = DateDiff(DateInterval.Day, CurrentVacationDate, ListofAllRetractDays(DateIndex))
                            End If

                            ' Merge branch. Continuing the example, the 11th follows the 10th, so
                            ' CountindexDate becomes 1 and the row 10th–10th becomes 10th–11th
                            ' with -2 days.
                            If VacationType.VacationTypeCode = CurrentVacationTypeCode And VacationDays = 1 Then
                                CountindexDate += 1
                                Dim VacationStartDate As Date = DateAdd(DateInterval.Day, -1 * CountindexDate, ListofAllRetractDays(DateIndex))

                                If Mode = "CR" Then
                                    ' Credit count for the merged span. For example, 3 days with a
                                    ' CreditFactor of 1.5 gives 4.5.
                                    CurrentVacationDays = (CountindexDate + 1) * VacationType.CreditFactor
                                Else
                                    'Note we will store the vacation days as negative value so the value of CurrentVacationDays should below zero
                                    CurrentVacationDays = -1 * (CountindexDate + 1)
                                End If
                                'Update the end date with the end date of the previous vacation which was retracted 
                                RetractVacation.EndDate = ListofAllRetractDays(DateIndex)
                                ' RetractVacation is the same object already passed to Add, so
                                ' changing EndDate and VacationDays here updates the pending row
                                ' rather than creating a new one.
                                RetractVacation.VacationDays = CurrentVacationDays
                            Else

                                If Mode = "CR" Then
                                    ' A single credit day is worth the type's CreditFactor instead
                                    ' of 1.
                                    CurrentVacationDays = 1 * VacationType.CreditFactor
                                Else
                                    ' A single debit day is stored as -1, following the negative
                                    ' sign convention noted above.
                                    CurrentVacationDays = -1
                                End If

                                ' In this branch a new row is started for the first entry of the
                                ' day list and for every entry that does not follow the one
                                ' before it.
                                If DateIndex = 0 OrElse VacationDays <> 1 Then
                                    RetractVacation = New EmployeeVacation
                                    RetractVacation.ClusterCode = ClusterCode
                                    RetractVacation.PropertyCode = PropertyCode
                                    RetractVacation.EmployeeNumber = EmployeeNumber
                                    RetractVacation.VacationDays = CurrentVacationDays
                                    RetractVacation.VacationTypeCode = VacationType.VacationTypeCode
                                    RetractVacation.AddedBySystem = False
                                    ' The result is True only for Mode "AT", so rows rebuilt in
                                    ' other modes are not marked as added by TK.
                                    RetractVacation.AddedByTK = IIf(Mode = "AT", True, False)
                                    RetractVacation.Posted = False
                                    RetractVacation.PayMonth = Nothing
                                    RetractVacation.Credit = Credit
                                    RetractVacation.AdjustmentFlag = AdjustmentFlag
                                    RetractVacation.StartDate = ListofAllRetractDays(DateIndex)
                                    RetractVacation.EndDate = ListofAllRetractDays(DateIndex)

                                    ' Finishing the example, the 13th starts a second row and the
                                    ' 14th extends it, so 10th–14th retracted on the 12th leaves
                                    ' 10th–11th and 13th–14th at -2 days each.
                                    DataContext.EmployeeVacations.Add(RetractVacation)
                                    ' Restarts the merged-day count so the next merge counts from
                                    ' this row's first day.
                                    CountindexDate = 0
                                End If
                            End If
                            ' Remembers this day and type as the "previous" day for the gap test
                            ' on the next iteration.
                            CurrentVacationTypeCode = VacationType.VacationTypeCode
                            CurrentVacationDate = ListofAllRetractDays(DateIndex)
                        Next
                        ' Cleared after each rebuilt record so the first day of the next record
                        ' cannot merge into the last row of this one, even when the dates touch.
                        CurrentVacationTypeCode = ""
                        CurrentVacationDate = Nothing
                        VacationDays = 0
                        CountindexDate = 0
                    End If
                Next
            Else
                'This case is only for moving the vacation in TK regarding the retract of the date
                Dim RetractDate As Date

                ' First TR pass: the same rows as Mode "AT", that is, flag "N" rows added by TK,
                ' rebuilt as debits.
                qResult = From EV In qResult Where EV.AdjustmentFlag = "N" And EV.AddedByTK = True
                Credit = False
                AdjustmentFlag = "N"

                Dim ListofAllRetractDays As New List(Of Date)
                Dim CurrentVacationTypeCode As String = ""
                Dim CurrentVacationDate As Date = Nothing
                Dim VacationDays As Long
                Dim CountindexDate As Integer
                Dim CurrentVacationDays As Decimal

                ' The count is taken once at the start of the loop, and each qResult.ToList call
                ' below enumerates the filtered query again.
                For RecNumber = 0 To qResult.Count - 1
                    Dim CurrentVacation As EmployeeVacation
                    CurrentVacation = New EmployeeVacation
                    CurrentVacation = qResult.ToList(RecNumber)

                    Dim intTotalDays As Integer = DateDiff(DateInterval.Day, qResult.ToList(RecNumber).StartDate, qResult.ToList(RecNumber).EndDate.Value)
                    ListofAllRetractDays.Clear()
                    For Index = 0 To intTotalDays
                        ListofAllRetractDays.Add(DateAdd(DateInterval.Day, Index, qResult.ToList(RecNumber).StartDate))
                    Next

                    ' RemovedVacation is matched within a fresh enumeration of qResult on employee
                    ' key, flag and start date, with no vacation type compared. The first match is
                    ' taken.
                    Dim RemovedVacation As EmployeeVacation = qResult.ToList.Where(Function(delegated) delegated.ClusterCode = CurrentVacation.ClusterCode And delegated.PropertyCode = CurrentVacation.PropertyCode And delegated.EmployeeNumber = CurrentVacation.EmployeeNumber And delegated.AdjustmentFlag = CurrentVacation.AdjustmentFlag And delegated.StartDate = CurrentVacation.StartDate).FirstOrDefault
                    'Remove the parent record so we can change the end date for this record 
                    DataContext.EmployeeVacations.Remove(RemovedVacation)

                    ' Strict comparisons: a row that ends exactly on ToDate and starts exactly on
                    ' FromDate counts as inside the period and is only removed.
                    If CurrentVacation.EndDate > ToDate Or CurrentVacation.StartDate < FromDate Then

                        ListofAllRetractDays.Remove(pmDate)
                        Dim VacationType As VacationType = GetST().GetVacationType(ClusterCode, PropertyCode, CurrentVacation.VacationTypeCode)
                        For DateIndex = 0 To ListofAllRetractDays.Count - 1
                            'Call the previous retract Date 
                            RetractDate = ListofAllRetractDays(DateIndex)

                            'If the record has the same start date of the previos date and the vacation type is the same then the 
                            'record has mulitiple days so we need to add these days to the current record 
                            If CurrentVacationDate <> Nothing Then
                                ' Same gap test as in the non-TR branch. A value of 1 lets the day
                                ' extend the current RetractVacation.
                                VacationDays = DateDiff(DateInterval.Day, CurrentVacationDate, ListofAllRetractDays(DateIndex))
                            End If

                            ' Merge branch for TK rows, always a debit. For example, three
                            ' consecutive kept days give -1, then -2, then -3 on the same row.
                            If VacationType.VacationTypeCode = CurrentVacationTypeCode And VacationDays = 1 Then
                                CountindexDate += 1
                                Dim VacationStartDate As Date = DateAdd(DateInterval.Day, -1 * CountindexDate, ListofAllRetractDays(DateIndex))

                                'Note we will store the vacation days as negative value so the value of CurrentVacationDays should below zero
                                CurrentVacationDays = -1 * (CountindexDate + 1)

                                RetractVacation.EndDate = ListofAllRetractDays(DateIndex)
                                RetractVacation.VacationDays = CurrentVacationDays
                            Else
                                ' Each new TK row starts at one debit day.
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
                                    RetractVacation = New EmployeeVacation
                                    RetractVacation.ClusterCode = ClusterCode
                                    RetractVacation.PropertyCode = PropertyCode
                                    RetractVacation.EmployeeNumber = EmployeeNumber
                                    RetractVacation.VacationDays = CurrentVacationDays
                                    RetractVacation.VacationTypeCode = VacationType.VacationTypeCode
                                    ' Only this pass carries the original row's document number,
                                    ' TK posting id and description onto the rebuilt rows. The
                                    ' other passes leave these fields unset.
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

                ' qResult is rebuilt here from the full list, so this pass does not depend on
                ' the filter applied at the start of the TR branch.
                qResult = From EV In EmployeeVacations_Result
                          Where
                          pmDate >= EV.StartDate And pmDate <= EV.EndDate And
                          EV.AddedBySystem = False And EV.Posted = False And
                          EV.AdjustmentFlag = "N" And EV.AddedByTK = False
                ' Second TR pass: flag "N" rows not added by TK, which matches Mode "HR".
                Credit = False
                AdjustmentFlag = "N"

                ' Merge state is reset before the pass so no day from the TK pass can merge into
                ' this pass's rows.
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

                    ' Strict period test, as in the first TR pass.
                    If qResult.ToList(RecNumber).EndDate > ToDate Or qResult.ToList(RecNumber).StartDate < FromDate Then

                        ListofAllRetractDays.Remove(pmDate)
                        ' Vacation type of the current record, read again from a fresh enumeration
                        ' of qResult.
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

                                ' Debit count for the merged span. For example, the second and
                                ' third consecutive days give -2 and -3.
                                CurrentVacationDays = -1 * (CountindexDate + 1)

                                RetractVacation.EndDate = ListofAllRetractDays(DateIndex)
                                RetractVacation.VacationDays = CurrentVacationDays
                            Else
                                CurrentVacationDays = -1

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
                                    ' Rebuilt rows of this pass are plain user rows: not system,
                                    ' not TK, unposted, with no pay month.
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
                          EV.AdjustmentFlag = "D" And EV.AddedByTK = False
                ' Third TR pass: flag "D" rows not added by TK. The rebuilt rows get Credit False,
                ' while their day counts below are positive and scaled by CreditFactor.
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

                                ' For example, three consecutive days with a CreditFactor of 2
                                ' give 6 on the merged row.
                                CurrentVacationDays = (CountindexDate + 1) * VacationType.CreditFactor

                                RetractVacation.EndDate = ListofAllRetractDays(DateIndex)
                                RetractVacation.VacationDays = CurrentVacationDays
                            Else
                                ' The first day of a new "D" row is worth 1 × CreditFactor.
                                CurrentVacationDays = 1 * VacationType.CreditFactor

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
                ' Fourth TR pass: flag "A" rows not added by TK. Credit is not set here because it
                ' is read from each row below.
                AdjustmentFlag = "A"

                ListofAllRetractDays = New List(Of Date)
                CurrentVacationTypeCode = ""
                CurrentVacationDate = Nothing
                VacationDays = 0
                CountindexDate = 0
                CurrentVacationDays = 0

                For RecNumber = 0 To qResult.Count - 1
                    Dim CurrentVacation As EmployeeVacation
                    ' Each "A" row keeps its own Credit value, which also decides the sign of the
                    ' day counts below.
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

                    ' Strict period test, as in the earlier TR passes.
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

                                ' "A" rows are counted in whole days with no CreditFactor. They
                                ' are positive when the row is a credit and negative otherwise.
                                If qResult.ToList(RecNumber).Credit Then
                                    CurrentVacationDays = CountindexDate + 1
                                Else
                                    CurrentVacationDays = -1 * (CountindexDate + 1)
                                End If

                                RetractVacation.EndDate = ListofAllRetractDays(DateIndex)
                                RetractVacation.VacationDays = CurrentVacationDays
                            Else
                                ' The first day of a new "A" row is +1 or -1, following the row's
                                ' Credit.
                                If qResult.ToList(RecNumber).Credit Then
                                    CurrentVacationDays = 1
                                Else
                                    CurrentVacationDays = -1
                                End If

                                ' Same duplicate-start check as the earlier passes, limited to
                                ' flag "A" rows starting on this day.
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
            End If
        End Sub

        ''' <summary>
        ''' Same retraction as RetractVacations, applied to the given rows and staged on
        ''' Employee.EmployeeVacations instead of DataContext. Each new row copies all of its fields
        ''' from the row it replaces. Each row's day count comes from GetEmployeeVacationDays over
        ''' the row's span, not from a running count.
        ''' </summary>
        Private Sub RetractEmployeeVacations(ByVal STManager As Raldano.Bayan.Interfaces.ST.IST, ByVal Employee As Employee, ByVal EmployeeVacations As List(Of EmployeeVacation), ByVal RetractDate As Date, ByVal RetractPeriodStartDate As DateTime, ByVal RetractPeriodEndDate As DateTime)

            ' DatesList holds one row's days. VacEndDate and VacationTypeCode hold the last day
            ' kept. AdjacentDaysCounter counts days merged onto NewEmployeeVacation, which keeps
            ' pointing at the last row added.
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

                ' Lists every day from StartDate to EndDate inclusive. EndDate must have a value.
                For j As Integer = 0 To DateDiff(DateInterval.Day, EmployeeVacations(i).StartDate, EmployeeVacations(i).EndDate.Value)

                    DatesList.Add(DateAdd(DateInterval.Day, j, EmployeeVacations(i).StartDate))

                Next

                ev = EmployeeVacations(i)

                ' SingleOrDefault needs at most one row in the employee's collection with this
                ' key, type and exact date range. A second match throws.
                Dim CurrentEmployeeVacation = (From EV1 In Employee.EmployeeVacations Where EV1.ClusterCode = ev.ClusterCode _
                                              AndAlso EV1.PropertyCode = ev.PropertyCode _
                                              AndAlso EV1.EmployeeNumber = ev.EmployeeNumber _
                                              AndAlso EV1.VacationTypeCode = ev.VacationTypeCode _
                                              AndAlso EV1.StartDate = ev.StartDate _
                                              AndAlso EV1.EndDate = ev.EndDate).SingleOrDefault

                ' The original row always leaves the collection. It is replaced below only when it
                ' reaches outside the retract period.
                Employee.EmployeeVacations.Remove(CurrentEmployeeVacation)

                ' Strict comparisons: a row lying wholly within
                ' RetractPeriodStartDate..RetractPeriodEndDate, ends included, is only removed.
                If EmployeeVacations(i).EndDate > RetractPeriodEndDate OrElse EmployeeVacations(i).StartDate < RetractPeriodStartDate Then

                    ' Only RetractDate is taken out. For example, 1st–5th retracted on the 3rd
                    ' leaves 1, 2, 4, 5, which become rows 1st–2nd and 4th–5th.
                    DatesList.Remove(RetractDate)

                    For j As Integer = 0 To DatesList.Count - 1

                        CurrentVacEndDate = DatesList(j)

                        If VacEndDate <> Nothing Then
                            ' Day gap from the last day kept. It stays at the value left by the
                            ' previous day, or the reset value, when VacEndDate is Nothing.
                            VacDays = DateDiff(DateInterval.Day, VacEndDate, DatesList(j))
                        End If

                        ' Merge when the type matches and the day follows directly. On the first
                        ' day VacationTypeCode is "", so a new row always starts.
                        If ev.VacationTypeCode = VacationTypeCode And VacDays = 1 Then
                            AdjacentDaysCounter = AdjacentDaysCounter + 1

                            Dim PreviousDay = DateAdd(DateInterval.Day, -1 * AdjacentDaysCounter, DatesList(j))

                            NewEmployeeVacation.EndDate = DatesList(j)
                            ' Recomputes the merged row's days over its whole new span through
                            ' GetEmployeeVacationDays, so any rules in that method apply to the
                            ' span as a whole.
                            NewEmployeeVacation.VacationDays = GetEmployeeVacationDays(ev.ClusterCode, ev.PropertyCode, ev.EmployeeNumber, ev.VacationTypeCode, NewEmployeeVacation.StartDate, NewEmployeeVacation.EndDate, False)

                        Else
                            NewEmployeeVacation = New EmployeeVacation
                            NewEmployeeVacation.ClusterCode = ev.ClusterCode
                            NewEmployeeVacation.PropertyCode = ev.PropertyCode
                            NewEmployeeVacation.EmployeeNumber = ev.EmployeeNumber
                            NewEmployeeVacation.VacationTypeCode = ev.VacationTypeCode
                            NewEmployeeVacation.StartDate = DatesList(j)
                            NewEmployeeVacation.EndDate = DatesList(j)
                            ' Uses the same calculation as the merge branch, here for the single
                            ' day.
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
                            ' Restarts the count for the row just added.
                            AdjacentDaysCounter = 0
                        End If

                        VacationTypeCode = ev.VacationTypeCode
                        VacEndDate = DatesList(j)
                    Next

                    ' Cleared after each rebuilt row so the next row's first day starts its own
                    ' new row.
                    VacationTypeCode = ""
                    VacEndDate = Nothing
                    VacDays = Nothing
                    AdjacentDaysCounter = 0
                End If
            Next

        End Sub

        ''' <summary>
        ''' Acts only when StartDate is a public holiday or a scheduled off day for the employee.
        ''' Without a "D" credit row covering StartDate, it rewrites that day's open daily sheet.
        ''' With one, it resets attendance from StartDate to EndDate for the matching payroll month.
        ''' </summary>
        Private Sub HandleOffDaysAndPublicDaysAttendance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal Commit As Boolean)

            ' NoOfHours is never assigned, so it stays Nothing and clears each hour field it is
            ' copied into below.
            Dim NoOfHours As Decimal?
            ' Built on the same DataContext, so the sheet update below is staged with the other
            ' changes.
            Dim TKDailySheetProp As New TKDailySheetPrst(DataContext)
            Dim PublicDayExist As Boolean = False
            Dim OffDayExist As Boolean = False

            Dim CurrentProperty = GetST().GetProperty(ClusterCode, PropertyCode)

            ' Only StartDate is tested for a public holiday, through the property read just above.
            If GetTK().PublicHolidayExists(CurrentProperty.ClusterCode, CurrentProperty.PropertyCode, StartDate) Then

                PublicDayExist = True

            End If

            ' Only StartDate is tested for a scheduled off day.
            If GetTK().EmployeeHasScheduledOffDay(ClusterCode, PropertyCode, EmployeeNumber, StartDate) Then

                OffDayExist = True

            End If

            If PublicDayExist Or OffDayExist Then

                ' "D" credit rows with an EndDate whose range contains StartDate.
                Dim VacationsList = (From X In DataContext.EmployeeVacations
                                    Where X.ClusterCode = ClusterCode _
                                    And X.PropertyCode = PropertyCode _
                                    And X.EmployeeNumber = EmployeeNumber _
                                    And X.AdjustmentFlag = "D" _
                                    AndAlso X.Credit = True _
                                    AndAlso X.EndDate.HasValue _
                                    AndAlso StartDate >= X.StartDate And StartDate <= X.EndDate).ToList

                If VacationsList.Count = 0 Then

                    Dim TKDailySheet As New TKDailySheet

                    ' The sheet may be Nothing. The check below then skips the update, so no
                    ' Nothing sheet is touched.
                    TKDailySheet = GetTK().GetTKDailySheet(ClusterCode, PropertyCode, EmployeeNumber, StartDate)

                    Dim UpdateTKDailySheet As Boolean = True

                    ' Sheets that are approved or posted are left unchanged.
                    If TKDailySheet IsNot Nothing AndAlso TKDailySheet.Approved = False AndAlso TKDailySheet.Posted = False Then

                        UpdateTKDailySheet = True

                    Else

                        UpdateTKDailySheet = False

                    End If

                    If UpdateTKDailySheet Then

                        ' All eight hour fields are set to Nothing, and ExtraHours is then
                        ' overwritten by the next assignment.
                        TKDailySheet.LateArrivalHours = NoOfHours
                        TKDailySheet.SkipHours = NoOfHours
                        TKDailySheet.EarlyDepartureHours = NoOfHours
                        TKDailySheet.EarlyArrivalHours = NoOfHours
                        TKDailySheet.ExtendedHours = NoOfHours
                        TKDailySheet.LateDepartureHours = NoOfHours
                        TKDailySheet.ExtraHours = NoOfHours
                        TKDailySheet.DeductedHours = NoOfHours

                        ' As a result, ExtraHours equals ApprovedHours and the seven other hour
                        ' fields are Nothing.
                        TKDailySheet.ExtraHours = TKDailySheet.ApprovedHours

                        TKDailySheetProp.Update(TKDailySheet, False)

                    End If

                Else

                    ' The pay month is taken from GetFakePayrollMonth for StartDate and used for
                    ' the whole StartDate..EndDate range passed on.
                    Dim PayMonth = GetST().GetFakePayrollMonth(ClusterCode, PropertyCode, StartDate).PayMonth
                    GetTK().SetAttendenceSheetProperities(ClusterCode, PropertyCode, PayMonth, StartDate, EndDate, EmployeeNumber, Nothing, Commit)

                End If
            End If

        End Sub

        ''' <summary>
        ''' Writes one EmployeeVacation per piece returned by the split view for the request's
        ''' range. Each piece is linked to the workflow request and inserted through
        ''' InsertEmployeeVacation. Prepayment pieces come from the prepayment view and are never
        ''' credits.
        ''' </summary>
        Private Sub SplitEmployeeVacationBeforePosting(
            EmployeeVacation As EmployeeVacation,
            WFrequestID As Integer,
            Description As String,
            UserID As Integer,
            PrepaymentVacation As Boolean
            )
            Dim iEmployeeVacation As EmployeeVacation
            Dim iEmplolyee As Employee
            ' Declared without a type, so the For Each and the member reads on iVacation are
            ' late-bound.
            Dim iSplittedVacations
            If PrepaymentVacation Then
                iSplittedVacations = GetSplittedEmployeePrepaymentVacationsView(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationTypeCode, EmployeeVacation.StartDate, EmployeeVacation.EndDate, False, False, Description)
            Else
                iSplittedVacations = GetSplittedEmployeeVacationsView(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationTypeCode, EmployeeVacation.StartDate, EmployeeVacation.EndDate, False, False)
            End If
            For Each iVacation In iSplittedVacations
                iEmployeeVacation = New EmployeeVacation With {
                    .ClusterCode = iVacation.ClusterCode,
                    .PropertyCode = iVacation.PropertyCode,
                    .EmployeeNumber = iVacation.EmployeeNumber,
                    .WFRequestID = WFrequestID,
                    .AdjustmentFlag = EmployeeVacation.AdjustmentFlag,
                    .StartDate = iVacation.StartDate,
                    .EndDate = CType(iVacation.EndDate, Date?),
                    .Credit = If(PrepaymentVacation, False, EmployeeVacation.Credit)
                }
                If Not iEmployeeVacation.Credit Then
                    ' Debit pieces take their days from GetEmployeeVacationDays over the piece's
                    ' own dates.
                    iEmployeeVacation.VacationDays = GetEmployeeVacationDays(iVacation.ClusterCode, iVacation.PropertyCode, iVacation.EmployeeNumber, iVacation.VacationTypeCode, iVacation.StartDate, iVacation.EndDate, False)
                Else
                    ' Inclusive day count of the EmployeeVacation passed in. For example, 1st–10th
                    ' gives 10, and with a CreditFactor of 1.5 VacationDays becomes 15.
                    Dim iCount As Long = DateDiff(DateInterval.Day, EmployeeVacation.StartDate, EmployeeVacation.EndDate.Value) + 1
                    Dim iCreditFactor As Decimal? = GetST().GetVacationType(iVacation.ClusterCode, iVacation.PropertyCode, iVacation.VacationTypeCode).CreditFactor
                    iEmployeeVacation.VacationDays = iCount * iCreditFactor
                End If
                iEmployeeVacation.AddedBySystem = False
                iEmployeeVacation.AddedByTK = False
                iEmployeeVacation.DocumentNumber = Nothing
                iEmployeeVacation.TKPostingID = Nothing
                iEmployeeVacation.Posted = False
                iEmployeeVacation.VacationDescription = Description
                iEmployeeVacation.VacationTypeCode = iVacation.VacationTypeCode
                iEmplolyee = GetEmployee(iVacation.ClusterCode, iVacation.PropertyCode, iVacation.EmployeeNumber)
                If PrepaymentVacation Then
                    ' The two calls differ only in the fourth argument, which follows
                    ' PrepaymentVacation.
                    InsertEmployeeVacation(iEmplolyee, iEmployeeVacation, UserID, True, True, False)
                Else
                    InsertEmployeeVacation(iEmplolyee, iEmployeeVacation, UserID, False, True, False)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Each request line becomes an unposted "N" debit row linked to RequestID. After every
        ''' line has been inserted, the workflow request is posted for the acting user's default
        ''' property and employee number.
        ''' </summary>
        Private Sub PostEmployeeVacationRequest(
            ClusterCode As String,
            PropertyCode As String,
            RequestID As Integer,
            EmployeeNumber As String,
            VacationRequest As VacationRequest,
            UserID As Integer,
            Commit As Boolean
            )
            For Each iSubRequest In VacationRequest.VacationDetails
                Dim iVacation As EmployeeVacation
                iVacation = New EmployeeVacation
                iVacation.ClusterCode = ClusterCode
                iVacation.PropertyCode = PropertyCode
                iVacation.EmployeeNumber = EmployeeNumber
                iVacation.WFRequestID = RequestID
                iVacation.AdjustmentFlag = "N"
                iVacation.StartDate = iSubRequest.StartDate
                iVacation.EndDate = iSubRequest.EndDate
                ' Days come from GetEmployeeVacationDays for the line's own dates and type.
                iVacation.VacationDays = GetEmployeeVacationDays(ClusterCode, PropertyCode, EmployeeNumber, iSubRequest.VacationTypeCode, iSubRequest.StartDate, iSubRequest.EndDate, False)
                iVacation.Credit = False
                iVacation.AddedBySystem = False
                iVacation.AddedByTK = False
                iVacation.DocumentNumber = Nothing
                iVacation.TKPostingID = Nothing
                iVacation.Posted = False
                iVacation.VacationDescription = VacationRequest.Description
                iVacation.VacationTypeCode = iSubRequest.VacationTypeCode
                ' A line that crosses the payroll cut-off is split and inserted piece by piece.
                ' Otherwise it is inserted as one row.
                If GetST().VacationViolatesCutOffPeriod(ClusterCode, PropertyCode, iSubRequest.StartDate, iSubRequest.EndDate) Then
                    SplitEmployeeVacationBeforePosting(iVacation, RequestID, VacationRequest.Description, UserID, False)
                Else
                    Dim iEmployee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
                    InsertEmployeeVacation(iEmployee, iVacation, UserID, False, True, False)
                End If
            Next
            ' The user record supplies the login property and employee number that PostWFRequest
            ' needs.
            Dim iUser As User = GetST().GetUser(ClusterCode, UserID)
            PostWFRequest(
                ClusterCode:=ClusterCode,
                PropertyCode:=PropertyCode,
                WFRequestID:=RequestID,
                LoginEmployeePropertyCode:=iUser.DefaultPropertyCode,
                LoginEmployeeNumber:=iUser.EmployeeNumber,
                Commit:=False)
        End Sub

        ''' <summary>
        ''' Throws EmployeeNotEntitledForTicketException when the employee's TicketEntitlement is
        ''' False, and otherwise returns with no effect.
        ''' </summary>
        Private Sub ValidatePostTicketRequest(ClusterCode As String, PropertyCode As String, EmployeeNumber As String)
            Dim iEmployee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            If Not iEmployee.TicketEntitlement Then Throw New EmployeeNotEntitledForTicketException(EmployeeNumber)
        End Sub

    ''' <summary>
    ''' True when a row with the same AdjustmentFlag and an EndDate overlaps the given range and has
    ''' a different type code. Overlaps with rows of the same type are ignored. The test is
    ''' inclusive: an existing 5th–10th row overlaps a new 10th–12th range.
    ''' </summary>
    Private Function VacationOverLapExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal VacationStartDate As Date, ByVal VacationEndDate As Date, ByVal AdjustmentFlag As String) As Boolean
        If Me.GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(Vacation) Vacation.AdjustmentFlag = AdjustmentFlag And Vacation.EndDate.HasValue).FirstOrDefault(Function(vacation) vacation.StartDate <= VacationEndDate And vacation.EndDate >= VacationStartDate And (vacation.VacationTypeCode <> VacationTypeCode)) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Resolves the type code to its VacationType and defers to the overload below.
    ''' </summary>
    Private Function ValidBalanceForEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal VacationDays As Decimal) As Boolean
        Dim VacationType As VacationType = Me.GetST.GetVacationType(ClusterCode, PropertyCode, VacationTypeCode)
        Return Me.ValidBalanceForEmployee(ClusterCode, PropertyCode, EmployeeNumber, VacationType, VacationDays)
    End Function

    ''' <summary>
    ''' Returns True without checking unless the type is accrued and set to check against the
    ''' balance. Otherwise the limit is the stored CurrentBalance, or 0 when there is no balance
    ''' row, plus MaximumOverdraft when that is set. The sign of VacationDays is ignored. For
    ''' example, a balance of 3 with an overdraft of 2 allows 5 days, so -6 fails and -5 passes.
    ''' </summary>
    Private Function ValidBalanceForEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationType As VacationType, ByVal VacationDays As Decimal) As Boolean
        If VacationType.Accrued AndAlso VacationType.CheckAgainstVacationBalance Then
            Dim ACCurrentBalance = DataContext.EmployeeVacationBalances.Where(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode AndAlso C.EmployeeNumber = EmployeeNumber AndAlso C.VacationTypeCode = VacationType.VacationTypeCode).FirstOrDefault
            Dim CurrentBalance As Decimal
            If Not ACCurrentBalance Is Nothing Then
                CurrentBalance = ACCurrentBalance.CurrentBalance
            Else
                CurrentBalance = 0
            End If
            If VacationType.MaximumOverdraft IsNot Nothing Then
                CurrentBalance += VacationType.MaximumOverdraft
            End If
            If Math.Abs(VacationDays) > CurrentBalance Then
                Return False
            End If
        End If
        Return True
    End Function

    Private Function GetEmployeeVacationsByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AdjustmentFlag As String, ByVal PayrollMonth As PayrollMonth) As IQueryable(Of EmployeeVacation)
        ' Only rows whose StartDate falls in the month, ends included, are returned. A row that
        ' starts the month before and runs into this month is left out.
        Return Me.GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(EV) EV.AdjustmentFlag = AdjustmentFlag And EV.StartDate >= PayrollMonth.StartDate And EV.StartDate <= PayrollMonth.EndDate)
    End Function

    Private Function GetEmployeeTotalTakenVacationDaysByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayrollMonth As PayrollMonth) As Decimal
        ' Sums VacationDays of the month's "N" rows. The ordering does not change the total.
        Dim Vacations As List(Of EmployeeVacation) = Me.GetEmployeeVacationsByPayrollMonth(ClusterCode, PropertyCode, EmployeeNumber, "N", PayrollMonth).OrderBy(Function(x) x.StartDate).ToList
        GetEmployeeTotalTakenVacationDaysByPayrollMonth = Vacations.Sum(Function(x) x.VacationDays)
    End Function

    Friend Function GetEmployeeVacationEntitlement(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String) As EmployeeVacationEntitlement
        Dim EmployeeVacationEntitlementPrst As New EmployeeVacationEntitlementPrst(DataContext)
        Dim EmployeeVacationEntitlements = From E In EmployeeVacationEntitlementPrst.GetAll()
                                           Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.EmployeeNumber = EmployeeNumber AndAlso E.VacationTypeCode = VacationTypeCode
                                           Select E
        ' SingleOrDefault gives Nothing when no entitlement matches and throws when more than one
        ' matches.
        Return EmployeeVacationEntitlements.SingleOrDefault()
    End Function

    ''' <summary>
    ''' Builds the view rows in memory through AsEnumerable, keeps only rows starting in
    ''' VacationYear when one is given, and orders them by StartDate. Running balances are then set
    ''' within each vacation type.
    ''' </summary>
    Private Function CreateEmployeeVacationsView(ByVal EmployeeVacations As IQueryable(Of EmployeeVacation), Optional ByVal VacationYear As Integer? = Nothing) As List(Of Entities.Extensions.Views.HR.Transactions.Vacation)
        'create view
        Dim VacationsView As List(Of Entities.Extensions.Views.HR.Transactions.Vacation) = (From vacation In EmployeeVacations.AsEnumerable
                                                                                           Where Not VacationYear.HasValue OrElse vacation.StartDate.Year = VacationYear.Value
                                                                                           Select CreateEmployeeVacationView(vacation)).ToList
        'Calculate balances
        VacationsView = (From vacation In VacationsView
                        Order By vacation.StartDate).ToList
        ' Each type gets its own running balance, starting from its first row.
        For Each VacationTypeCode In (From vacation In VacationsView Select TypeCode = vacation.VacationTypeCode).Distinct
            Dim VacationTypeGroupedVacationsView As List(Of Entities.Extensions.Views.HR.Transactions.Vacation) = (From Vacation In VacationsView
                                                                                                    Where Vacation.VacationTypeCode = VacationTypeCode).ToList
            ' Receives that type's rows in StartDate order, which the chaining of balances depends
            ' on.
            GetVacationBalances(VacationTypeGroupedVacationsView)
        Next
        Return VacationsView
    End Function

    ''' <summary>
    ''' Chains balances in list order. The first row's BalanceBefore comes from
    ''' GetEmployeeVacationBalanceBefore at its StartDate, and each later row starts from the
    ''' previous row's BalanceAfter. For example, starting at 10, days of -3 then -2 give 10→7 and
    ''' then 7→5.
    ''' </summary>
    Private Sub GetVacationBalances(ByRef EmployeeVacationsView As List(Of Entities.Extensions.Views.HR.Transactions.Vacation))
        For index = 0 To EmployeeVacationsView.Count - 1
            If index = 0 Then
                EmployeeVacationsView(index).BalanceBefore = Me.GetEmployeeVacationBalanceBefore(EmployeeVacationsView(index).ClusterCode, EmployeeVacationsView(index).PropertyCode, EmployeeVacationsView(index).EmployeeNumber, EmployeeVacationsView(index).VacationTypeCode, EmployeeVacationsView(index).StartDate)
                EmployeeVacationsView(index).BalanceAfter = EmployeeVacationsView(index).BalanceBefore + EmployeeVacationsView(index).VacationDays
            Else
                EmployeeVacationsView(index).BalanceBefore = EmployeeVacationsView(index - 1).BalanceAfter
                EmployeeVacationsView(index).BalanceAfter = EmployeeVacationsView(index).BalanceBefore + EmployeeVacationsView(index).VacationDays
            End If
        Next
    End Sub

        Private Function GetWFRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer) As WFRequest
            ' One request is identified by cluster, property and request id.
            Dim iRequests = DataContext.WFRequests.Where(Function(Request) Request.ClusterCode = ClusterCode AndAlso Request.PropertyCode = PropertyCode AndAlso Request.RequestID = RequestID)
            ' Nothing when no request matches. A second match throws.
            Return iRequests.SingleOrDefault
        End Function

    Private Function GetRequestAttachment(ByVal ClusterCode As String, ByVal PropertyCode As String,
                                          ByVal RequestID As Integer) As WFRequestAttachment

        ' Only the first matching attachment is returned, or Nothing when there is none.
        Return DataContext.WFRequestAttachments.Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.RequestID = RequestID).FirstOrDefault

    End Function

    End Class

End Namespace
