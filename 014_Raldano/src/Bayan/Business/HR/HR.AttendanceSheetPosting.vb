' Posts time-keeping daily sheets into HR records for a list of employees, retracts such postings,
' and posts normal overtime for a date range. Each public method first checks the property's block
' flags against the user's rights. It then loads sheets from the TK manager for the range, narrows
' them to the listed employees, and works employee by employee. Posting methods take a new TK
' posting ID and insert a posting row before any sheet is touched, so every posted sheet or
' overtime row can carry that ID. Helpers receive False as their last argument, and the outer
' Commit flag decides the single save at the end.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.SystemViews
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Persistence
Imports System.Data.Entity

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR
        ''' <summary>
        ''' Post attendance sheet of asking employees
        ''' </summary>
        Public Sub PostAttendanceSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal DocumentNumber As String, ByVal EmployeeList As List(Of String), ByVal UserID As Integer, ByVal Commit As Boolean) Implements IHR.PostAttendanceSheet
            ' Payroll month built from PayMonth itself. Its dates bound the working-days
            ' adjustment further down, while the current payroll month is used for balance
            ' recalculation.
            Dim fakePayrollMonth As PayrollMonth
            Dim DailySheetTable As List(Of TKDailySheet)
            Dim CurrentBalances As Dictionary(Of VacationType, Decimal)
            Dim Employee As Employee
            Dim DailySheetTableWithVacation As List(Of TKDailySheet)
            Dim TKPostingID As Integer
            Dim stManager As IST = Me.GetST
            Dim tkManager As ITK = Me.GetTK
            Dim userFlags As SystemViews.Rights.UserFlags = stManager.GetUserFlags(ClusterCode, PropertyCode, UserID)
            Dim property_ As [Property] = stManager.GetProperty(ClusterCode, PropertyCode)
            'Get new TK Posting ID
            TKPostingID = tkManager.GetNewTKPostingID(ClusterCode)
            Dim propertyMainSetup As MainSetup = stManager.GetMainSetup(ClusterCode, PropertyCode)

            CurrentBalances = New Dictionary(Of VacationType, Decimal)

            'First check if the selected month is a past month
            Dim currentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode)

            ' PayMonth is read by position: characters 0-1 are the month and characters 3-6 the
            ' year, with the character at index 2 ignored. The result is day 1 of that month. A
            ' PayMonth shorter than seven characters makes Substring throw.
            Dim fakeFirstDate As Date = New Date(CInt(PayMonth.Substring(3, 4)), CInt(PayMonth.Substring(0, 2)), 1)
            fakePayrollMonth = stManager.GetFakePayrollMonth(ClusterCode, PropertyCode, fakeFirstDate)
            '@CMD-98 Allow Posting future month
            If PayMonth <> currentPayrollMonth.PayMonth AndAlso Not fakePayrollMonth.FirstDate <= currentPayrollMonth.LastDate Then
                For Each EmpNum As String In EmployeeList
                    Employee = GetEmployee(ClusterCode, PropertyCode, EmpNum)
                    If Not IsEmployeeEligibleForPostAttendanceSheetInFutureMonth(Employee, currentPayrollMonth) Then
                        Throw New PostingAttendanceSheetInFutureMonthAllowedOnlyForTerminatedEmployeesException
                    End If
                Next
                ' For a future month, vacation posting below receives no document number.
                DocumentNumber = Nothing
            End If

            ' Either block flag stops the posting unless the user holds the timekeeping-block
            ' right.
            If (property_.TKBlocked Or property_.HRBlocked) And Not userFlags.CanBlockTimekeeping Then
                Throw New TimeKeepingIsBlockedException
            End If
            ' Sheets come for the whole property and range, then are kept only for employees named
            ' in EmployeeList. If none remain, the exception is thrown before the posting row is
            ' inserted.
            DailySheetTable = tkManager.GetAttendanceSheetForPosting(ClusterCode, PropertyCode, StartDate, EndDate).ToList
            'Filter for the selected employees
            DailySheetTable = DailySheetTable.Where(Function(tkRec) EmployeeList.Contains(tkRec.EmployeeNumber)).ToList
            If DailySheetTable.Count = 0 Then
                Throw New TherearenotapprovedrecordsinthisperiodException()
            End If

            'Insert TK posting in table
            InsertTKPosting(ClusterCode, PropertyCode, PayMonth, TKPostingID, UserID, False)

            ' Walks the requested employee list, not the sheets. An employee with no approved
            ' sheets gets an empty list and posts nothing.
            For EmpIndex As Integer = 0 To EmployeeList.Count - 1
                ' An EmployeeIsBlockedException raised while handling one employee is swallowed.
                ' That employee is skipped, and the loop goes on with the rest.
                Try
                    Dim currentEmployeeNumber As String = EmployeeList(EmpIndex)
                    Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeList(EmpIndex))
                    Dim EmployeeDailySheetTable As List(Of TKDailySheet) = DailySheetTable.Where(Function(tkRec) tkRec.EmployeeNumber = currentEmployeeNumber).ToList
                    ' The dictionary is shared across iterations and filled by
                    ' PostTKDailySheetWithVacation. Clearing it here keeps one employee's vacation
                    ' types from driving another's balance recalculation.
                    CurrentBalances.Clear()

                    ' Payment duration "D" goes to casual posting and "H" to labor posting. Every
                    ' other code falls through to the normal path, which splits sheets by status.
                    If Employee.EmployeeType.PaymentDurationCode = "D" Then
                        'Posting Casual Attendance
                        PostCasualAttendance(stManager, Employee, PayMonth, EmployeeDailySheetTable, TKPostingID, False)
                    ElseIf Employee.EmployeeType.PaymentDurationCode = "H" Then
                        ''''''''''''''''''' cockpit:33374 '''''''''''''''''''''''''''''''''''''''''''''''''
                        'Posting Labor Attendance
                        PostLaborAttendance(stManager, Employee, PayMonth, EmployeeDailySheetTable, TKPostingID, False)
                        ''''''''''''''''''' cockpit:33374 '''''''''''''''''''''''''''''''''''''''''''''''''
                    Else
                        'Post any daily sheet that has none of the following statuses "O", "V", "D", "P"
                        'This is so that we dont need to change the status when user wants
                        'to add hours to absent days for normal and salary employees
                        Dim lst_DSWithOutVac As List(Of TKDailySheet) = EmployeeDailySheetTable.Where(Function(tkRec) tkRec.TKDStatusCode <> "O" _
                                                                                            AndAlso tkRec.TKDStatusCode <> "V" _
                                                                                            AndAlso tkRec.TKDStatusCode <> "D" _
                                                                                            AndAlso tkRec.TKDStatusCode <> "P").ToList

                        ' Each sheet whose status is not O, V, D or P is posted directly with the
                        ' shared posting ID.
                        For DSWithoutVacIndex As Integer = 0 To lst_DSWithOutVac.Count - 1
                            'Post TK daily sheet
                            PostTKDailySheet(lst_DSWithOutVac(DSWithoutVacIndex), TKPostingID)
                        Next

                        ' Only O and V statuses go to vacation posting. D and P sheets are posted
                        ' by neither branch of this path.
                        DailySheetTableWithVacation = EmployeeDailySheetTable.Where(Function(tkRec) tkRec.TKDStatusCode = "O" OrElse tkRec.TKDStatusCode = "V").ToList

                        If DailySheetTableWithVacation.Count <> 0 Then
                            'Post TK daily sheet with vacation

                            PostTKDailySheetWithVacation(stManager, tkManager, propertyMainSetup, Employee, DailySheetTableWithVacation, DocumentNumber, TKPostingID, UserID, CurrentBalances, False)

                            ' Each vacation type that vacation posting placed in the dictionary
                            ' gets its current balance recalculated against the current payroll
                            ' month.
                            For Each Balance As KeyValuePair(Of VacationType, Decimal) In CurrentBalances
                                'Calculate current balance
                                CalculateEmployeeVacationCurrentBalance(Employee, currentPayrollMonth, Balance.Key.VacationTypeCode, False)
                            Next

                            ' Month-days mode "4" triggers a working-days adjustment over the
                            ' PayMonth payroll month's start and end. The lexicon text
                            ' "MonthDaysAdjustment" is passed to it.
                            If propertyMainSetup.MonthDaysModeCode = "4" Then
                                Me.AdjustEmployeeVacationsForWorkingDaysMonthMode(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, Employee, fakePayrollMonth.StartDate, fakePayrollMonth.EndDate, New AnonymousTypes.SystemLexicon("MonthDaysAdjustment").LexiconValue)
                            End If
                        End If
                    End If
                Catch ex As EmployeeIsBlockedException
                End Try

            Next

            'Save all data 
            SaveChanges(Commit)

        End Sub
        ''' <summary>
        ''' Retract attendance sheet for selected employees
        ''' </summary>
        Public Sub RetractAttendanceSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal EmployeeList As List(Of String), ByVal UserID As Integer, ByVal Commit As Boolean) Implements IHR.RetractAttendanceSheet
            ' Reverses posting for each listed employee over StartDate..EndDate. Sheets that exist
            ' are unposted, and the employee's attendance is retracted for every day in the range.
            Dim stManager As IST = Me.GetST
            Dim Employee As Employee
            Dim dailySheet As TKDailySheet
            Dim forEmpLoopTkDs As List(Of TKDailySheet)
            Dim totalDays As Integer
            Dim userFlags As SystemViews.Rights.UserFlags = stManager.GetUserFlags(ClusterCode, PropertyCode, UserID)
            Dim property_ As [Property] = stManager.GetProperty(ClusterCode, PropertyCode)
            Dim currentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            Dim dsWithOutVac As List(Of TKDailySheet)

            ' Same block rule as posting: either flag blocks unless the user may block
            ' timekeeping.
            If (property_.TKBlocked Or property_.HRBlocked) And Not userFlags.CanBlockTimekeeping Then
                Throw New TimeKeepingIsBlockedException
            End If
            ' Sheets eligible for unposting in the range are narrowed to the requested employees.
            dsWithOutVac = GetTK.GetAttendanceSheetForUnPosting(ClusterCode, PropertyCode, StartDate, EndDate).ToList()
            'Task 3210 - Begin
            'Filter for the required daily sheet
            dsWithOutVac = dsWithOutVac.Where(Function(tkRec) EmployeeList.Contains(tkRec.EmployeeNumber)).ToList()
            'Task 3210 - End
            totalDays = DateDiff(DateInterval.Day, StartDate.Date, EndDate.Date)
            ' Processes each requested employee, even one with no sheets in the range.
            For empIndx As Integer = 0 To EmployeeList.Count - 1
                Dim employeeNumber As String = EmployeeList(empIndx)
                Employee = GetEmployee(ClusterCode, PropertyCode, employeeNumber)
                ' Sheets for this employee only, captured through a per-iteration copy of the
                ' employee number.
                forEmpLoopTkDs = dsWithOutVac.Where(Function(tkr) tkr.EmployeeNumber = employeeNumber).ToList()

                ' Offsets run from 0 to totalDays inclusive. With EndDate four days after
                ' StartDate, totalDays is 4 and five days are visited.
                For daysCounter As Integer = 0 To totalDays
                    Dim currentDate As Date = DateAdd(DateInterval.Day, daysCounter, StartDate.Date)
                    If currentDate >= StartDate.Date And currentDate <= EndDate.Date Then
                        dailySheet = New TKDailySheet
                        dailySheet = forEmpLoopTkDs.Where(Function(tkr) tkr.TKDate = currentDate).FirstOrDefault()
                        ' Only days that have a sheet are unposted. RetractEmployeeAttendanceSheet
                        ' below still runs for every day in the range.
                        If dailySheet IsNot Nothing Then
                            UnPostTKDailySheet(dailySheet)
                        End If
                        RetractEmployeeAttendanceSheet(stManager, Employee, currentDate, StartDate.Date, EndDate.Date)
                    End If
                Next
                'CO-1570-Begin
                If property_.MainSetup.MonthDaysModeCode = "4" Then
                    ' In mode "4" the adjustment spans the retracted range, whereas posting uses
                    ' the payroll month's dates.
                    Me.AdjustEmployeeVacationsForWorkingDaysMonthMode(ClusterCode, PropertyCode, employeeNumber, Employee, StartDate.Date, EndDate.Date, New AnonymousTypes.SystemLexicon("MonthDaysAdjustment").LexiconValue)
                End If
                ' Balances for the employee are recalculated for the current payroll month. Here
                ' the outer Commit flag is passed through instead of False.
                CalculateEmployeeVacationCurrentBalances(Employee, currentPayrollMonth, Commit)
                'CO-1570-End
            Next
            ' One save covers all unposting, retraction and balance changes.
            SaveChanges(Commit)

        End Sub

        ''' <summary>
        ''' Post Overtime for selected employees in specific date
        ''' </summary>
        Public Sub PostOvertimeSheetInOneDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeList As List(Of String), ByVal UserID As Integer, ByVal Commit As Boolean) Implements IHR.PostOvertimeSheetInOneDate
            ' Sums normal-overtime hours per employee over StartDate..EndDate and writes one
            ' overtime row per employee dated OvertimeDate. It then marks that employee's
            ' contributing sheets as posted.
            Dim Employee As Employee
            Dim Currency As [Property]
            Dim CurrencyCode As String
            Dim CurrencyDecimalSign As Integer
            Dim EmployeeType As String = ""
            Dim shiftCode As String = ""
            Dim dailySheetTable As List(Of TKDailySheet)
            Dim employeeMonthlyPayroll As MonthlyPayroll
            Dim EmployeeOvertimeSalary As Decimal
            Dim totalHours, TotalOTHours, wrkHours As Decimal
            Dim totalStandardDays As Decimal
            Dim OTAccrued As Boolean
            Dim OTRate As Decimal
            Dim OvertimePayRate As Decimal
            Dim workTime As Decimal
            Dim opDate As Date
            Dim std As IST = Me.GetST
            Dim tkManager As ITK = Me.GetTK
            Dim otHoursNulllable As Decimal?
            Dim userFlags As SystemViews.Rights.UserFlags = std.GetUserFlags(ClusterCode, PropertyCode, UserID)
            Dim property_ As [Property] = std.GetProperty(ClusterCode, PropertyCode)

            ' Only the timekeeping block flag is checked here, and the HR block flag is not. A
            ' separate right to post overtime is also required.
            If property_.TKBlocked And Not userFlags.CanBlockTimekeeping Then
                Throw New TimeKeepingIsBlockedException
            End If
            If Not userFlags.CanPostOvertime Then Throw New UserCantPostOverTimeException

            Employee = New Employee
            Currency = std.GetProperty(ClusterCode, PropertyCode)
            ' Shift persistence over this manager's own data context, used below to read the
            ' shift's overtime-rate hours.
            Dim CurrentDB As New Persistence.DBContext.TKShiftPrst(Me.DataContext)

            'Get new TK posting ID
            Dim TKPostingID As Integer = tkManager.GetNewTKPostingID(ClusterCode)

            'Get approved records
            dailySheetTable = tkManager.GetAttendanceSheetForPosting(ClusterCode, PropertyCode, StartDate, EndDate).ToList
            ' Keeps approved ("A") sheets of overtime type "N" that are not Friday overtime,
            ' across all employees in the property. If none remain, the call fails with the
            ' no-approved-records exception.
            dailySheetTable = dailySheetTable.Where(Function(tk_rec) tk_rec.OTTypeCode = "N" AndAlso tk_rec.TKDStatusCode = "A" AndAlso Not tk_rec.IsFridayOverTime).ToList
            If dailySheetTable.Count = 0 Then
                Throw New TherearenotapprovedrecordsinthisperiodException()
            End If

            ' A second filter drops sheets without overtime hours, and an empty result raises a
            ' different exception.
            dailySheetTable = dailySheetTable.Where(Function(tk_rec) tk_rec.OTHours IsNot Nothing).ToList
            If dailySheetTable.Count = 0 Then
                Throw New NoRecordsToPerformThisOperation

            End If

            'Insert TK posting in table
            InsertTKPosting(ClusterCode, PropertyCode, PayMonth, TKPostingID, UserID, False)


            ' The overtime hours total starts at zero.
            TotalOTHours = 0
            ' Each requested employee is handled in turn. Currency decimals are taken per employee
            ' for rounding the amount.
            For empIndx = 0 To EmployeeList.Count - 1

                Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeList(empIndx))
                EmployeeType = Employee.EmployeeTypeCode
                CurrencyCode = Employee.CurrencyCode
                CurrencyDecimalSign = Employee.Currency.CurrencyDecimals

                ' Each employee's overtime hours are totalled from zero.
                TotalOTHours = 0
                Dim dailySheetForEmp As List(Of TKDailySheet) = dailySheetTable.Where(Function(tkr) tkr.EmployeeNumber = Employee.EmployeeNumber).ToList

                'Get employee Payroll record of this month
                employeeMonthlyPayroll = std.GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, Employee.EmployeeNumber)


                ' Adds overtime hours from sheets dated inside the range. For example, sheets of
                ' 2.5 and 1.5 hours give a total of 4.
                For dsIndex As Integer = 0 To dailySheetForEmp.Count - 1
                    If dailySheetForEmp(dsIndex).TKDate.Date >= StartDate.Date And dailySheetForEmp(dsIndex).TKDate.Date <= EndDate.Date Then
                        opDate = dailySheetForEmp(dsIndex).TKDate.Date
                        otHoursNulllable = dailySheetForEmp(dsIndex).OTHours
                        shiftCode = dailySheetForEmp(dsIndex).ShiftCode
                        If otHoursNulllable IsNot Nothing Then
                            workTime = CType(otHoursNulllable, Decimal)
                            TotalOTHours += workTime
                        End If
                    End If
                Next

                shiftCode = Employee.DefaultShiftCode
                ' Employees whose total is zero get no overtime row and no sheet posting.
                If TotalOTHours <> 0 Then
                    EmployeeOvertimeSalary = Me.GetEmployeeOvertimeSalary(ClusterCode, PropertyCode, EmployeeList(empIndx), PayMonth, employeeMonthlyPayroll)
                    ' The divisor comes from the employee's own shift. A missing shift row yields
                    ' 0 through FirstOrDefault and raises the invalid-working-hours exception.
                    wrkHours = (From t As TKShift In CurrentDB.GetAll Where t.ShiftCode = Employee.TKShift.ShiftCode Select t.OTRateHours).FirstOrDefault
                    If wrkHours = 0 Then
                        Throw New InvalidworkinghoursvalueException
                    End If
                    OTRate = std.GetOvertimeType(ClusterCode, PropertyCode, "N").OTRate
                    If std.GetOvertimeSetup(ClusterCode, PropertyCode).AccrueOvertime Then
                        ' When overtime accrues, the hours are weighted by the rate before
                        ' converting to days. For 4 hours, rate 1.5 and 8 shift hours, that gives
                        ' 0.75 days. Without accrual it is 4 / 8 = 0.5. Both are rounded to two
                        ' places, away from zero.
                        totalStandardDays = Math.Round((TotalOTHours * OTRate) / wrkHours, 2, MidpointRounding.AwayFromZero)
                    Else
                        totalStandardDays = Math.Round(TotalOTHours / wrkHours, 2, MidpointRounding.AwayFromZero)
                    End If

                    ' The pay rate is looked up for OvertimeDate, not for the individual sheet
                    ' dates.
                    OvertimePayRate = GetOvertimePayRate(ClusterCode, PropertyCode, PayMonth, OvertimeDate.Date, EmployeeList(empIndx), OTRate)
                    ' The amount is pay rate times total hours, rounded to the employee's currency
                    ' decimals. A rate of 12.345 over 4 hours gives 49.38 at two decimals.
                    totalHours = Math.Round((OvertimePayRate * TotalOTHours), CurrencyDecimalSign, MidpointRounding.AwayFromZero)
                    OTAccrued = std.GetOvertimeSetup(Currency.ClusterCode, Currency.PropertyCode).AccrueOvertime

                    ' A row already present for this employee, date and document number throws.
                    ' That abandons the whole call, so nothing is saved even for earlier
                    ' employees.
                    If Not OvertimeExists(ClusterCode, PropertyCode, Employee.EmployeeNumber, OvertimeDate.Date, DocumentNumber) Then

                        If TotalOTHours <> 0 Then
                            'Insert overtime record
                            Dim overtimeRecord As Overtime = New Overtime
                            overtimeRecord.EmployeeNumber = EmployeeList(empIndx)
                            overtimeRecord.OTDate = OvertimeDate.Date
                            overtimeRecord.PayMonth = PayMonth
                            overtimeRecord.DocumentNumber = DocumentNumber
                            overtimeRecord.OTTypeCode = "N"
                            overtimeRecord.OTRate = OTRate
                            overtimeRecord.PayRate = OvertimePayRate
                            overtimeRecord.OTHours = TotalOTHours
                            overtimeRecord.OTDays = totalStandardDays
                            overtimeRecord.OTAmount = totalHours
                            overtimeRecord.Accrued = OTAccrued
                            overtimeRecord.Posted = True
                            overtimeRecord.OTSalary = EmployeeOvertimeSalary
                            overtimeRecord.TKPostingID = TKPostingID

                            ' The row is written through InsertTimeKeepingOvertime with the
                            ' computed rate, hours, accrual flag and posting ID.
                            InsertTimeKeepingOvertime(ClusterCode, PropertyCode, PayMonth, OvertimeDate.Date, DocumentNumber, EmployeeList(empIndx), "N", OTRate, TotalOTHours, OTAccrued, TKPostingID, UserID, False)
                        End If
                    Else
                        Throw New ThereisAlreadyOvertimeRecordonthisDateException
                    End If
                    ' Every sheet kept for this employee is marked posted with the posting ID, not
                    ' only those passing the date test above.
                    For Each dailySheetRecord As TKDailySheet In dailySheetForEmp

                        PostOvertimeTKDailySheet(dailySheetRecord, TKPostingID)

                    Next

                End If
            Next

            ' Saves straight through the data context, and only when Commit is set.
            If Commit Then Me.DataContext.SaveChanges()


        End Sub

    End Class
End Namespace
