Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.WFRequests
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR

    ''' <summary>
    ''' Private helpers of HR that 014's HR files call and that neither line holds elsewhere:
    ''' vacation balances, the month-days adjustment of working-days mode "4", the vacation days
    ''' that affect the regular salary, and the postings of tickets, prepayment vacations, bank
    ''' transfers and terminations.
    ''' </summary>
    Partial Public Class HR

#Region "Vacation balances"

        ''' <summary>
        ''' The balance of one vacation type before a date: the closing balance of the employee's last
        ''' closed (posted) payroll month ending before the date, plus the days of that type starting
        ''' after that month and before the date, unsaved entries of the context included. Without a
        ''' closed month, all days before the date.
        ''' </summary>
        Private Function GetEmployeeVacationBalanceBefore(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, BeforeDate As Date) As Decimal
            Dim ClosedMonth = DataContext.PayrollMonths.Where(Function(PM) PM.ClusterCode = ClusterCode AndAlso PM.PropertyCode = PropertyCode AndAlso PM.Posted AndAlso PM.EndDate < BeforeDate).
                                                       OrderByDescending(Function(PM) PM.EndDate).FirstOrDefault
            Dim Balance As Decimal = 0
            Dim FromDate As Date = Date.MinValue
            If ClosedMonth IsNot Nothing Then
                Dim PayMonth = ClosedMonth.PayMonth
                Dim Closing = DataContext.MonthlyPayrollVacations.Where(Function(MV) MV.ClusterCode = ClusterCode AndAlso MV.PropertyCode = PropertyCode AndAlso MV.EmployeeNumber = EmployeeNumber AndAlso
                                                                            MV.PayMonth = PayMonth AndAlso MV.VacationTypeCode = VacationTypeCode).FirstOrDefault
                If Closing IsNot Nothing Then Balance = Closing.CloseBalance.GetValueOrDefault
                FromDate = ClosedMonth.EndDate
            End If
            ' The stored entries are loaded into the context, so the sum also counts the entries added
            ' or removed there and not yet saved (the callers save once, after the balance).
            GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(V) V.VacationTypeCode = VacationTypeCode).ToList()
            Dim Days = DataContext.EmployeeVacations.Local.Where(Function(V) V.ClusterCode = ClusterCode AndAlso V.PropertyCode = PropertyCode AndAlso V.EmployeeNumber = EmployeeNumber AndAlso
                                                                     V.VacationTypeCode = VacationTypeCode AndAlso V.StartDate > FromDate AndAlso V.StartDate < BeforeDate).
                                                           Select(Function(V) V.VacationDays).ToList
            Return Balance + Days.Sum
        End Function

        ''' <summary>
        ''' The balance of one type after all its entries: the last closed month's closing balance
        ''' plus every entry after it.
        ''' </summary>
        Private Function GetCalculatedVacationCurrentBalance(Employee As Employee, VacationTypeCode As String) As Decimal
            Return GetEmployeeVacationBalanceBefore(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, VacationTypeCode, Date.MaxValue)
        End Function

        ''' <summary>
        ''' Stores the current balance of one vacation type in the employee's balance row (a new row
        ''' when he has none). The row is found and added through the context, as the employee given
        ''' may come from another call, his balances not loaded.
        ''' </summary>
        Private Sub CalculateEmployeeVacationCurrentBalance(Employee As Employee, CurrentPayrollMonth As PayrollMonth, VacationTypeCode As String, Commit As Boolean)
            Dim VacationBalance As Decimal = GetCalculatedVacationCurrentBalance(Employee, VacationTypeCode)
            ' Find gives the row the context holds, added and not yet saved included, else the stored one.
            Dim EmployeeVacationBalance = DataContext.EmployeeVacationBalances.Find(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, VacationTypeCode)
            If EmployeeVacationBalance Is Nothing Then
                DataContext.EmployeeVacationBalances.Add(New EmployeeVacationBalance With {.ClusterCode = Employee.ClusterCode,
                                                                                       .PropertyCode = Employee.PropertyCode,
                                                                                       .EmployeeNumber = Employee.EmployeeNumber,
                                                                                       .VacationTypeCode = VacationTypeCode,
                                                                                       .CurrentBalance = VacationBalance})
            Else
                EmployeeVacationBalance.CurrentBalance = VacationBalance
            End If
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' The current balance of every vacation type of the property, so the employee gets a row
        ''' even for types with no entries.
        ''' </summary>
        Friend Sub CalculateEmployeeVacationCurrentBalances(Employee As Employee, CurrentPayrollMonth As PayrollMonth, Commit As Boolean)
            For Each VacationType In GetST().GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).ToList
                CalculateEmployeeVacationCurrentBalance(Employee, CurrentPayrollMonth, VacationType.VacationTypeCode, False)
            Next
            SaveChanges(Commit)
        End Sub

        Private Shared Function CreateEmployeeVacationView(Vacation As EmployeeVacation) As Entities.Extensions.Views.HR.Transactions.Vacation
            Dim Employee = Vacation.Employee
            Dim VacationType = Vacation.VacationType
            Return New Entities.Extensions.Views.HR.Transactions.Vacation With {
                .ClusterCode = Vacation.ClusterCode,
                .PropertyCode = Vacation.PropertyCode,
                .EmployeeNumber = Vacation.EmployeeNumber,
                .EmployeeShortName = If(Employee Is Nothing, Nothing, Employee.EmployeeShortName),
                .EmployeeShortNameAlternate = If(Employee Is Nothing, Nothing, Employee.EmployeeShortNameAlternate),
                .EmployeeStandardName = If(Employee Is Nothing, Nothing, Employee.EmployeeStandardName),
                .EmployeeStandardNameAlternate = If(Employee Is Nothing, Nothing, Employee.EmployeeStandardNameAlternate),
                .EmployeeFullName = If(Employee Is Nothing, Nothing, Employee.EmployeeFullName),
                .EmployeeFullNameAlternate = If(Employee Is Nothing, Nothing, Employee.EmployeeFullNameAlternate),
                .VacationTypeCode = Vacation.VacationTypeCode,
                .VacationTypeName = If(VacationType Is Nothing, Nothing, VacationType.VacationTypeName),
                .VacationTypeNameAlternate = If(VacationType Is Nothing, Nothing, VacationType.VacationTypeNameAlternate),
                .AccruedVacation = VacationType IsNot Nothing AndAlso VacationType.Accrued,
                .Adjustment = Vacation.AdjustmentFlag = "A",
                .AdjustmentFlag = Vacation.AdjustmentFlag,
                .StartDate = Vacation.StartDate,
                .EndDate = Vacation.EndDate,
                .VacationDays = Vacation.VacationDays,
                .VacationDescription = Vacation.VacationDescription,
                .AddedBySystem = Vacation.AddedBySystem,
                .AddedByTK = Vacation.AddedByTK,
                .Posted = Vacation.Posted,
                .Credit = Vacation.Credit,
                .DocumentNumber = Vacation.DocumentNumber,
                .WFRequestID = If(Vacation.WFRequestID.HasValue, CType(CInt(Vacation.WFRequestID.Value), Integer?), Nothing)}
        End Function

#End Region

#Region "Month-days mode 4 (working days)"

        ''' <summary>
        ''' In mode "4" a payroll month has 30 less the employee's monthly off days payable days.
        ''' When the employee's regular vacations of one type, in the period, cover all its working
        ''' days, the days they charge are brought to that count by one system-added entry flagged
        ''' "M" on the period's last day: a debit for the missing days, a credit for the days over.
        ''' The period's earlier "M" entries are removed first, so a rerun leaves one per type.
        ''' </summary>
        Private Sub AdjustEmployeeVacationsForWorkingDaysMonthMode(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, Employee As Employee, PeriodStartDate As Date, PeriodEndDate As Date, Description As String)
            Dim PeriodVacations = GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(V) V.StartDate >= PeriodStartDate AndAlso V.StartDate <= PeriodEndDate).ToList

            For Each Adjustment In PeriodVacations.Where(Function(V) V.AdjustmentFlag = "M" AndAlso V.AddedBySystem AndAlso Not V.Posted).ToList
                DataContext.EmployeeVacations.Remove(Adjustment)
            Next

            Dim PayableDays As Decimal = 30 - Employee.OffDaysPerMonth.GetValueOrDefault
            Dim WorkingDays As Decimal = DateDiff(DateInterval.Day, PeriodStartDate, PeriodEndDate) + 1 - GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, PeriodStartDate, PeriodEndDate)

            For Each TypeVacations In PeriodVacations.Where(Function(V) V.AdjustmentFlag = "N" AndAlso Not V.Credit AndAlso V.EndDate.HasValue).GroupBy(Function(V) V.VacationTypeCode)
                Dim TakenDays As Decimal = TypeVacations.Sum(Function(V) Math.Abs(V.VacationDays))
                If TakenDays < WorkingDays Then Continue For
                Dim AdjustmentDays As Decimal = TakenDays - PayableDays
                If AdjustmentDays = 0 Then Continue For
                InsertEmployeeVacationWithMonthDaysAdjustment(ClusterCode, PropertyCode, EmployeeNumber, TypeVacations.Key, PeriodEndDate, PeriodEndDate, AdjustmentDays, Description, AdjustmentDays > 0, False)
            Next
        End Sub

#End Region

#Region "Vacation days affecting the regular salary"

        ''' <summary>
        ''' The kind of salary a vacation takes the place of.
        ''' </summary>
        Private Enum EmployeeVacationType
            Paid = 1
            UnPaid = 2
            Due = 3
        End Enum

        ''' <summary>
        ''' Whether a vacation entry counts for the kind: paid types for Paid, unpaid types for
        ''' UnPaid, and unpaid types or types affecting the due salary for Due. An entry without an
        ''' end date counts for nothing.
        ''' </summary>
        Private Function IsVacationItemAffectingPayrollRegularSalary(Employee As Employee, Vacation As EmployeeVacation, Kind As EmployeeVacationType, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean) As Boolean
            If Not Vacation.EndDate.HasValue Then Return False
            Dim VacationType = If(Vacation.VacationType, GetST().GetVacationType(Vacation.ClusterCode, Vacation.PropertyCode, Vacation.VacationTypeCode))
            Select Case Kind
                Case EmployeeVacationType.Paid
                    Return VacationType.Paid
                Case EmployeeVacationType.UnPaid
                    Return Not VacationType.Paid
                Case Else
                    Return Not VacationType.Paid OrElse VacationType.AffectsDueSalary
            End Select
        End Function

        ''' <summary>
        ''' The days of one vacation entry (entries are split at the payroll cut-off, so each lies in
        ''' one payroll period) that take the place of regular salary. In mode "4" the employee's
        ''' scheduled off days are left out. With OffDaysOnly, only the off days inside the entry are
        ''' counted, and only when accrued vacations on off days are paid.
        ''' </summary>
        Private Function GetVacationItemAffectingPayrollRegularSalaryCount(Employee As Employee, Vacation As EmployeeVacation, Kind As EmployeeVacationType, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, Optional OffDaysOnly As Boolean = False) As Decimal
            If Not IsVacationItemAffectingPayrollRegularSalary(Employee, Vacation, Kind, MonthDaysModeCode, AccruedVacationOnOffDaysPaid) Then Return 0
            Dim StartDate As Date = Vacation.StartDate.Date
            Dim EndDate As Date = Vacation.EndDate.Value.Date
            Dim CalendarDays As Decimal = DateDiff(DateInterval.Day, StartDate, EndDate) + 1
            If OffDaysOnly Then
                If Not AccruedVacationOnOffDaysPaid Then Return 0
                Return GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, StartDate, EndDate)
            End If
            If MonthDaysModeCode = "4" Then
                Return CalendarDays - GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, StartDate, EndDate)
            End If
            Return CalendarDays
        End Function

        ''' <summary>
        ''' The days, in the payroll month's vacation period, of the employee's regular debit
        ''' vacations whose types affect benefits; scheduled off days are left out when
        ''' ExcludeOffDays is set.
        ''' </summary>
        Private Function GetEmployeeVacationBenefitDaysCount(Employee As Employee, PayrollMonth As PayrollMonth, BalanceCalculationPayrollMonth As PayrollMonth, MonthDaysModeCode As String, ExcludeOffDays As Boolean) As Decimal
            Dim PeriodStartDate As Date
            Dim PeriodEndDate As Date
            GetEmployeeMonthVacationPeriod(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            Dim Vacations = GetEmployeeRegularVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PeriodStartDate, PeriodEndDate).
                            Where(Function(V) V.VacationType.AffectsBenefits AndAlso V.EndDate.HasValue).ToList
            Dim Days As Decimal = 0
            For Each Vacation In Vacations
                Dim StartDate As Date = If(Vacation.StartDate < PeriodStartDate, PeriodStartDate, Vacation.StartDate.Date)
                Dim EndDate As Date = If(Vacation.EndDate.Value > PeriodEndDate, PeriodEndDate, Vacation.EndDate.Value.Date)
                If EndDate < StartDate Then Continue For
                Days += DateDiff(DateInterval.Day, StartDate, EndDate) + 1
                If ExcludeOffDays Then Days -= GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, StartDate, EndDate)
            Next
            Return Days
        End Function

#End Region

#Region "Attendance sheet retraction"

        ''' <summary>
        ''' Retracts the day from the employee's time-keeping vacations that hold it.
        ''' </summary>
        Private Sub RetractEmployeeAttendanceSheet(ByVal STManager As Interfaces.ST.IST, ByVal Employee As Employee, ByVal RetractDate As Date, ByVal RetractPeriodStartDate As DateTime, ByVal RetractPeriodEndDate As DateTime)
            Dim EmpVacs = GetEmployeeVacationsForAttendanceSheetRetract(Employee, RetractDate)
            RetractEmployeeVacations(STManager, Employee, EmpVacs, RetractDate, RetractPeriodStartDate, RetractPeriodEndDate)
        End Sub

#End Region

#Region "Workflow postings"

        ''' <summary>
        ''' A debit ticket (count and cost stored negative) for the request, costed from the
        ''' property's ticket cost of the class, sector and age group.
        ''' </summary>
        Private Sub PostTicketRequest(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, TicketDate As Date, TicketClassCode As String, TicketSectorCode As String, Count As Decimal, RequestID As Integer, Description As String, UserID As Integer, Commit As Boolean)
            Dim TicketCost = GetST().GetTicketCost(ClusterCode, PropertyCode, TicketSectorCode, TicketClassCode, AgeGroupCode)
            If TicketCost Is Nothing Then
                Dim TicketClass = GetST().GetTicketClass(ClusterCode, PropertyCode, TicketClassCode)
                Dim TicketSector = GetST().GetTicketSector(ClusterCode, PropertyCode, TicketSectorCode)
                Throw New TheirIsNoTicketCostForThisTicketClassAndTicketSector(TicketClass.ClassName, TicketSector.SectorName)
            End If
            DataContext.EmployeeTickets.Add(New EmployeeTicket With {.ClusterCode = ClusterCode,
                                                                     .PropertyCode = PropertyCode,
                                                                     .EmployeeNumber = EmployeeNumber,
                                                                     .AgeGroupCode = AgeGroupCode,
                                                                     .TicketDate = TicketDate,
                                                                     .AdjustmentFlag = "N",
                                                                     .Credit = False,
                                                                     .TicketCount = -1 * Math.Abs(Count),
                                                                     .TicketCost = -1 * Math.Abs(TicketCost.Cost * Count),
                                                                     .AddedBySystem = False,
                                                                     .TicketDescription = Description,
                                                                     .WFRequestID = RequestID})
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' A vacation request with an advance salary: each vacation detail is inserted as a
        ''' prepayment vacation, split at the payroll cut-off where it crosses one, and the request is
        ''' posted.
        ''' </summary>
        Private Sub PostEmployeePrepaymentVacationRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, VacationRequest As VacationRequest, UserID As Integer, Commit As Boolean)
            For Each SubRequest In VacationRequest.VacationDetails
                Dim Vacation As New EmployeeVacation With {.ClusterCode = ClusterCode,
                                                           .PropertyCode = PropertyCode,
                                                           .EmployeeNumber = EmployeeNumber,
                                                           .WFRequestID = RequestID,
                                                           .AdjustmentFlag = "N",
                                                           .StartDate = SubRequest.StartDate,
                                                           .EndDate = SubRequest.EndDate,
                                                           .VacationDays = GetEmployeeVacationDays(ClusterCode, PropertyCode, EmployeeNumber, SubRequest.VacationTypeCode, SubRequest.StartDate, SubRequest.EndDate, False),
                                                           .Credit = False,
                                                           .AddedBySystem = False,
                                                           .AddedByTK = False,
                                                           .Posted = False,
                                                           .VacationDescription = VacationRequest.Description,
                                                           .VacationTypeCode = SubRequest.VacationTypeCode}
                If GetST().VacationViolatesCutOffPeriod(ClusterCode, PropertyCode, SubRequest.StartDate, SubRequest.EndDate) Then
                    SplitEmployeeVacationBeforePosting(Vacation, RequestID, VacationRequest.Description, UserID, True)
                Else
                    InsertEmployeeVacation(GetEmployee(ClusterCode, PropertyCode, EmployeeNumber), Vacation, UserID, True, True, False)
                End If
            Next
            Dim User As User = GetST().GetUser(ClusterCode, UserID)
            PostWFRequest(ClusterCode, PropertyCode, RequestID, User.DefaultPropertyCode, User.EmployeeNumber, False)
            SaveChanges(Commit)
        End Sub

        Private Sub InsertEmployeeBank(EmployeeBank As EmployeeBank, UserID As Integer, Commit As Boolean)
            ValidateEmployeeBank(EmployeeBank, UserID)
            Call New EmployeeBankPrst(DataContext).Insert(EmployeeBank, Commit)
        End Sub

        ''' <summary>
        ''' The stored transfer is changed in place, so only the block checks apply (the amount rules
        ''' of ValidateEmployeeBank would count it against itself).
        ''' </summary>
        Private Sub UpdateEmployeeBank(EmployeeBank As EmployeeBank, UserID As Integer, Commit As Boolean)
            ValidatDeleteEmployeeBank(EmployeeBank, UserID)
            Call New EmployeeBankPrst(DataContext).Update(EmployeeBank, Commit)
        End Sub

        Private Sub DeleteEmployeeBank(EmployeeBank As EmployeeBank, UserID As Integer, Commit As Boolean)
            ValidatDeleteEmployeeBank(EmployeeBank, UserID)
            Call New EmployeeBankPrst(DataContext).Delete(EmployeeBank, Commit)
        End Sub

        ''' <summary>
        ''' Ends the employee's service at the termination's date: the termination is added, the
        ''' employee gets state "T" and the termination date.
        ''' </summary>
        Private Sub TerminateEmployee(Employee As Employee, CareerTermination As CareerTermination, UserID As Integer, Commit As Boolean)
            ValidateEmployeeHRTransaction(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, UserID)
            If CareerTermination.MovementDate = Nothing OrElse CareerTermination.MovementDate < Employee.StartDate Then
                Throw New InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of CareerTermination, Date)(Function(T) T.MovementDate))
            End If
            If Employee.CareerTerminations.Any(Function(T) T.MovementDate = CareerTermination.MovementDate) Then
                Throw New DuplicateKeyException(Raldano.Core.MainHelper.GetPropertyName(Of CareerTermination, Date)(Function(T) T.MovementDate))
            End If
            Employee.CareerTerminations.Add(CareerTermination)
            Employee.TerminationDate = CareerTermination.MovementDate
            Employee.EmployeeStateCode = "T"
            SaveChanges(Commit)
        End Sub

#End Region

    End Class

End Namespace
