' Stores, counts, splits and removes employee vacation entries, and works out from them the day
' totals, entitlements and monthly credits that payroll reads. Insert and delete validate first
' and change the EmployeeVacation set through DataContext. In month-days mode "4" they then
' rebuild the period's "M" adjustment entries, and they always recalculate balances before an
' optional save; the inner steps are called without committing, so one SaveChanges at the end
' writes them together. Payroll counts start from GetEmployeeMonthVacationPeriod, pick entries by
' adjustment flag and start date, and reduce each to days with the GetTK() off-day and holiday
' queries. Entitlements come from the vacation type's service-year rule tables unless a stored
' entitlement is fixed, and monthly auto credits turn a twelfth of that entitlement into one "C"
' credit entry per type and pay month.
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views.HR
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.Transactions
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Core

' IHR members on employee vacations (lists, day counts for payroll, splitting at the payroll cut-off, insert and delete, entitlements and the monthly auto credit) that the project's code calls; they follow the Bayan HR's operations of the same names, in Daltedex's types.
Namespace Daltedex.Business.HR
    Partial Public Class HR

        ''' <summary>
        ''' Counts the days of the employee's suspensions that fall inside the payroll month's
        ''' FirstDate to LastDate, both ends included. Each suspension is clipped by
        ''' GetOverlapInterval, so one that starts on day 20 with no end, in a month of days 1 to
        ''' 30, adds 11. Overlapping suspensions are each clipped and counted on their own.
        ''' </summary>
        Private Function GetEmployeeTotalSuspensionDayswithinPayrollMonth(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayrollMonth As PayrollMonth) As Integer

            Dim TotalSuspensionDays As Integer
            Dim Overlapsuspension As DateTime?
            Dim Overlapsuspension_UpperBound As DateTime?
            ' Only suspensions that can touch the month are loaded: those started by its last date
            ' and not ended before its first date. An open end date passes this filter.
            Dim Qry = GetEmployeeSuspensions(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(Suspension) (Suspension.StartDate <= PayrollMonth.LastDate AndAlso (Suspension.EndDate Is Nothing OrElse Suspension.EndDate >= PayrollMonth.FirstDate))).ToList

            For Each Suspension In Qry
                GetOverlapInterval(PayrollMonth.FirstDate, PayrollMonth.LastDate, Suspension.StartDate, Suspension.EndDate, Overlapsuspension, Overlapsuspension_UpperBound)
                ' GetOverlapInterval leaves both bounds Nothing when the suspension and the month
                ' are apart, and such a suspension adds nothing.
                If Overlapsuspension Is Nothing OrElse Overlapsuspension_UpperBound Is Nothing Then
                    Continue For
                End If
                ' The +1 makes both ends inclusive, so a suspension clipped to day 5 through day 5
                ' counts as one day.
                TotalSuspensionDays += CInt(Overlapsuspension_UpperBound.Value.Subtract(Overlapsuspension.Value).Days + 1)
            Next

            Return TotalSuspensionDays
        End Function

        ''' <summary>
        ''' Returns a deferred query over all the property's vacation entries; callers add their own
        ''' filters before it runs.
        ''' </summary>
        Public Function GetEmployeeVacationsByPropertyCode(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.EmployeeVacation) Implements IHR.GetEmployeeVacationsByPropertyCode
            Return (From V In New EmployeeVacationPrst(DataContext).GetAll Where V.ClusterCode = ClusterCode AndAlso V.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Builds on the property query, so the result stays an unexecuted IQueryable that later
        ''' Where clauses extend before anything is read.
        ''' </summary>
        Public Function GetEmployeeVacations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of Entities.EmployeeVacation) Implements IHR.GetEmployeeVacations
            Return (From V In GetEmployeeVacationsByPropertyCode(ClusterCode, PropertyCode) _
                      Where V.ClusterCode = ClusterCode AndAlso _
                            V.PropertyCode = PropertyCode AndAlso _
                            V.EmployeeNumber = EmployeeNumber)
        End Function

        ''' <summary>
        ''' Within the employee, an entry is identified by its type, adjustment flag and start date.
        ''' SingleOrDefault returns Nothing when there is no match and throws when two entries share
        ''' this key.
        ''' </summary>
        Public Function GetEmployeeVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal AdjustmentFlag As String, ByVal StartDate As Date) As Entities.EmployeeVacation Implements IHR.GetEmployeeVacation
            Return (From V In GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber) _
                      Where V.VacationTypeCode = VacationTypeCode AndAlso _
                            V.AdjustmentFlag = AdjustmentFlag AndAlso _
                            V.StartDate = StartDate).SingleOrDefault
        End Function

    ''' <summary>
    ''' This Function Returns The Actual Daycount For A Vacation. The Actual
    ''' daycount is the number of the actual days of a vacation file, reduced by the relevant
    ''' off days, and public holidays.
    ''' </summary>
    ''' <param name="ClusterCode">Represents The Cluster Code</param>
    ''' <param name="PropertyCode">Represents The Property Code</param>
    ''' <param name="EmployeeNumber">Represents The Employee Number</param>
    ''' <param name="VacationTypeCode">Represents The Vacation type code</param>
    ''' <param name="VacationStartDate">Represents The Date Where the vacation file starts</param>
    ''' <param name="VacationEndDate">Represents The Date where the vacation file ends.</param>
    ''' <returns>Decimal Representing The Actual Days Count</returns>
    Public Function GetEmployeeVacationDays(ClusterCode As String, PropertyCode As String,
    EmployeeNumber As String, VacationTypeCode As String, VacationStartDate As DateTime,
    VacationEndDate As DateTime, ByVal Credit As Boolean) As Decimal Implements IHR.GetEmployeeVacationDays

        ' Credit entries count plain calendar days with both ends included, so day 1 to day 5
        ' gives 5.
        If Credit Then
            Return CDec(DateDiff(DateInterval.Day, VacationStartDate, VacationEndDate) + 1)

        Else
            ' Debit entries count actual days and are returned negative. Actual days leave out off
            ' days and, for working-day types, public holidays, and in mode "4" they are also
            ' capped. A debit of five actual days gives -5, and AddSplitVacation stores this
            ' signed value.
            Dim VacationActualDays = GetActualVacationDays(
            ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, VacationStartDate, VacationEndDate)

            Return VacationActualDays * -1
        End If

    End Function

    ''' <summary>
    ''' This Function Returns The Actual Daycount For A Vacation. The Actual
    ''' daycount is the number of the actual days of a vacation file, reduced by the relevant
    ''' off days, and public holidays.
    ''' </summary>
    ''' <param name="ClusterCode"></param>
    ''' <param name="PropertyCode"></param>
    ''' <param name="EmployeeNumber"></param>
    ''' <param name="VacationTypeCode"></param>
    ''' <param name="StartDate"></param>
    ''' <param name="EndDate"></param>
    ''' <returns></returns>
    Public Function GetActualVacationDays(ClusterCode As String, PropertyCode As String,
    EmployeeNumber As String, VacationTypeCode As String, StartDate As Date,
    EndDate As Date) As Decimal Implements IHR.GetActualVacationDays

        ' Loads the employee and the main setup so that the private overload gets the property's
        ' month-days mode, its accrued-on-off-days flag and its overpayment flag. The employee
        ' must exist, because the private overload reads its codes without checks.
        Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        Dim MainSetup = GetST().GetMainSetup(ClusterCode, PropertyCode)
        Dim ST As Interfaces.ST.IST = GetST()
        Dim TK As Interfaces.TK.ITK = GetTK()
        Return GetActualVacationDays(ST, TK, Employee, VacationTypeCode, StartDate, EndDate,
        MainSetup.MonthDaysModeCode, MainSetup.AccruedVacationOnOffDaysPaid, MainSetup.AdjustForSalaryOverpayment)

    End Function

    ''' <summary>
    ''' Cuts one requested vacation into pieces. Each piece ends at or before the payroll month end
    ''' that GetFakePayrollMonth returns for the piece's start. The pieces are returned as view rows
    ''' with their day counts, and nothing is stored.
    ''' </summary>
    Public Function GetSplittedEmployeeVacationsView(ClusterCode As String, PropertyCode As String,
    EmployeeNumber As String, VacationTypeCode As String, StartDate As Date,
    EndDate As Date, Adjustment As Boolean, Credit As Boolean) As List(Of Entities.Extensions.Views.HR.Transactions.Vacation) Implements IHR.GetSplittedEmployeeVacationsView

        Dim VacationDaysCount As Decimal
        Dim Description = CStr(Nothing)

        Dim SplittedVacations = New List(Of Entities.Extensions.Views.HR.Transactions.Vacation)

        ' Times are dropped so that the date comparisons and DateDiff below work on whole days.
        StartDate = StartDate.Date
        EndDate = EndDate.Date

        Dim PeriodStartDate As Date = StartDate
        Dim PeriodEndDate As Date = EndDate
        ' The inclusive day count also serves as the loop budget, which
        ' UpdateSplittedVacationPeriod spends one day at a time.
        VacationDaysCount = DateDiff(DateInterval.Day, PeriodStartDate, PeriodEndDate) + 1

        Dim LastValidDate = PeriodEndDate

        Dim Month As New PayrollMonth
        Month = GetST().GetFakePayrollMonth(ClusterCode, PropertyCode, PeriodStartDate)
        ' Each piece starts one day long, and UpdateSplittedVacationPeriod then stretches it.
        PeriodEndDate = PeriodStartDate

        ' Worked example: take a vacation from day 25 of a month whose payroll month ends on day
        ' 31 to day 5 of the next month, a budget of 12. The first pass stretches the piece to day
        ' 31 and leaves a budget of 6. The next piece starts on day 1 and stops at day 5 while the
        ' budget runs out. The loop then ends because the piece end equals LastValidDate.
        While PeriodEndDate <> LastValidDate
            Month = GetST().GetFakePayrollMonth(ClusterCode, PropertyCode, PeriodStartDate)

            ' Month.EndDate is looked up again for each piece's start, so payroll months of
            ' different lengths are each cut at their own end.
            UpdateSplittedVacationPeriod(PeriodStartDate, PeriodEndDate,
             VacationDaysCount, Month.EndDate, LastValidDate)

            AddSplitVacation(SplittedVacations, ClusterCode, PropertyCode, EmployeeNumber,
            VacationTypeCode, PeriodStartDate, PeriodEndDate, Adjustment, Credit, Description)

            ' The next piece starts on the day after this one ends and again begins one day long.
            If PeriodEndDate <> LastValidDate Then
                PeriodStartDate = DateAdd(DateInterval.Day, 1, PeriodEndDate)
                PeriodEndDate = PeriodStartDate
            End If
        End While

        ' A one-day vacation never enters the loop, because its start already equals
        ' LastValidDate; this line adds it as the only piece.
        If Not SplittedVacations.Any Then _
        AddSplitVacation(SplittedVacations, ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode,
        PeriodStartDate, PeriodEndDate, Adjustment, Credit, Description)

        Return SplittedVacations

    End Function

    ''' <summary>
    ''' Splits a vacation the same way as GetSplittedEmployeeVacationsView, with two differences.
    ''' Each cut falls on the LastDate of the stored payroll month found by its key, or on the
    ''' calendar month end when no such month exists yet. The caller also supplies the description
    ''' that every piece carries.
    ''' </summary>
    Public Function GetSplittedEmployeePrepaymentVacationsView(ClusterCode As String,
    PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String,
    StartDate As Date, EndDate As Date, Adjustment As Boolean, Credit As Boolean,
    Description As String) As List(Of Entities.Extensions.Views.HR.Transactions.Vacation) Implements IHR.GetSplittedEmployeePrepaymentVacationsView

        Dim SplittedVacations = New List(Of Entities.Extensions.Views.HR.Transactions.Vacation)

        Dim PeriodStartDate As Date = StartDate.Date
        Dim PeriodEndDate As Date = EndDate.Date
        Dim VacationDaysCount As Decimal = DateDiff(DateInterval.Day,
        PeriodStartDate, PeriodEndDate) + 1
        Dim LastValidDate = PeriodEndDate ' To be used when building the prepayment monthly vacations

        PeriodEndDate = PeriodStartDate

        While PeriodEndDate <> LastValidDate
            ' The key is the two-digit month, a slash and the four-digit year of the piece's
            ' start, both padded with zeros.
            Dim PayrollMonth = GetST().GetPayrollMonth(ClusterCode, PropertyCode,
            PeriodStartDate.Month.ToString.PadLeft(2, "0"c) & "/" &
            PeriodStartDate.Year.ToString.PadLeft(4, "0"c))

            Dim FirstDate As Date
            Dim LastDate As Date
            Dim StartDay As Date
            Dim EndDay As Date

            If PayrollMonth IsNot Nothing Then
                LastDate = PayrollMonth.LastDate
            Else

                ' No payroll month yet: the calendar month of the period start, as the month dates give it.
                LastDate = New Date(PeriodStartDate.Year, PeriodStartDate.Month, 1).AddMonths(1).AddDays(-1)
            End If

            ' The cut date differs per piece, so a long prepayment vacation is cut once for each
            ' month it crosses.
            UpdateSplittedVacationPeriod(PeriodStartDate, PeriodEndDate,
             VacationDaysCount, LastDate, LastValidDate)

            AddSplitVacation(SplittedVacations, ClusterCode, PropertyCode, EmployeeNumber,
            VacationTypeCode, PeriodStartDate, PeriodEndDate, Adjustment, Credit, Description)

            If PeriodEndDate <> LastValidDate Then
                PeriodStartDate = DateAdd(DateInterval.Day, 1, PeriodEndDate)
                PeriodEndDate = PeriodStartDate
            End If

        End While

        If Not SplittedVacations.Any Then _
        AddSplitVacation(SplittedVacations, ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode,
        PeriodStartDate, PeriodEndDate, Adjustment, Credit, Description)

        Return SplittedVacations

    End Function

    ''' <summary>
    ''' Sets the part of the payroll month in which the employee's vacations are counted, based on
    ''' state code "C" or "T", the start date and the termination date. The comparisons use the
    ''' month's FirstDate and LastDate, while the bounds it returns come from its StartDate and
    ''' EndDate. An employee who starts after the month gets Nothing for both bounds, which for Date
    ''' is its default value. Any other state code leaves both ByRef values as the caller passed
    ''' them.
    ''' </summary>
    Public Sub GetEmployeeMonthVacationPeriod(Employee As Employee, PayMonth As PayrollMonth,
    ByRef VacationPeriodStartDate As Date, ByRef VacationPeriodEndDate As Date) Implements IHR.GetEmployeeMonthVacationPeriod

        Select Case Employee.EmployeeStateCode
            Case "C"
                If Employee.StartDate < PayMonth.FirstDate Then
                    VacationPeriodStartDate = PayMonth.StartDate
                    VacationPeriodEndDate = PayMonth.EndDate
                ElseIf Employee.StartDate >= PayMonth.FirstDate AndAlso Employee.StartDate <=
                PayMonth.LastDate Then
                    VacationPeriodStartDate = Employee.StartDate
                    VacationPeriodEndDate = PayMonth.EndDate
                ElseIf Employee.StartDate > PayMonth.LastDate Then
                    VacationPeriodStartDate = Nothing
                    VacationPeriodEndDate = Nothing
                End If

            Case "T"
                ' CDate throws when an employee with state "T" has no termination date.
                Dim TerminationDate = CDate(Employee.TerminationDate)
                ' A termination before the month still yields the month's StartDate as the start
                ' and the termination date as the end. The end then lies before the start, so a
                ' search by start date within this period finds no entries.
                If TerminationDate < PayMonth.FirstDate Then
                    VacationPeriodStartDate = PayMonth.StartDate
                    VacationPeriodEndDate = CDate(Employee.TerminationDate)
                ElseIf TerminationDate >= PayMonth.FirstDate AndAlso TerminationDate <=
                PayMonth.LastDate Then
                    ' For a termination inside the month, counting stops at the termination date
                    ' and starts at the later of the month start and the employee start. An
                    ' employee who starts after the month keeps whatever start value the caller
                    ' passed.
                    If Employee.StartDate < PayMonth.FirstDate Then
                        VacationPeriodStartDate = PayMonth.StartDate
                    ElseIf Employee.StartDate >= PayMonth.FirstDate AndAlso Employee.StartDate <=
                    PayMonth.LastDate Then
                        VacationPeriodStartDate = Employee.StartDate
                    End If
                    VacationPeriodEndDate = TerminationDate
                ElseIf TerminationDate > PayMonth.LastDate Then
                    If Employee.StartDate < PayMonth.FirstDate Then
                        VacationPeriodStartDate = PayMonth.StartDate
                        VacationPeriodEndDate = PayMonth.EndDate
                    ElseIf Employee.StartDate >= PayMonth.FirstDate AndAlso Employee.StartDate <=
                    PayMonth.LastDate Then
                        VacationPeriodStartDate = Employee.StartDate
                        VacationPeriodEndDate = PayMonth.EndDate
                    ElseIf Employee.StartDate > PayMonth.LastDate Then
                        VacationPeriodStartDate = Nothing
                        VacationPeriodEndDate = Nothing
                    End If
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Get the Vacations whitin period based on Adjustment
    ''' </summary>
    ''' <param name="ClusterCode"></param>
    ''' <param name="PropertyCode"></param>
    ''' <param name="EmployeeNumber"></param>
    ''' <param name="PeriodStartDate"></param>
    ''' <param name="PeriodEndDate"></param>
    ''' <param name="Adjustmentflag"></param>
    ''' <returns></returns>
    Public Function GetEmployeeVacationsWithinPeriodByAdjustmentFlag(
    ClusterCode As String, PropertyCode As String, EmployeeNumber As String,
    PeriodStartDate As Date, PeriodEndDate As Date, Adjustmentflag As String) _
        As IQueryable(Of EmployeeVacation) Implements IHR.GetEmployeeVacationsWithinPeriodByAdjustmentFlag

        Dim Vacations = GetEmployeeVacationsWithinPeriod(
        ClusterCode, PropertyCode, EmployeeNumber, PeriodStartDate, PeriodEndDate)

        Return Vacations.Where(Function(X) X.AdjustmentFlag = Adjustmentflag)

    End Function

    ''' <summary>
    ''' Picks, by mode, which day count the payroll calculation reads for the month. Every mode
    ''' first fixes the vacation period with GetEmployeeMonthVacationPeriod, and a mode not listed
    ''' gives 0.
    ''' </summary>
    Public Function GetEmployeeVacationDaysCountForPayrollCalculation(
    Employee As Employee, PayrollMonth As PayrollMonth, PayrollCalculationVacationMode _
        As PayrollCalculationVacationModes, MonthDaysModeCode As String,
    AccruedVacationOnOffDaysPaid As Boolean) As Decimal Implements IHR.GetEmployeeVacationDaysCountForPayrollCalculation

        Dim VacationPeriodStartDate As Date
        Dim VacationPeriodEndDate As Date

        GetEmployeeMonthVacationPeriod(Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate)

        Select Case PayrollCalculationVacationMode

            Case PayrollCalculationVacationModes.AffectBenefits
                ' This is the fake payroll month of 1 January of the payroll month's year, passed
                ' as the balance month to the benefit count.
                Dim BalanceCalculationPayrollMonth = GetST().GetFakePayrollMonth(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode,
                New DateTime(PayrollMonth.FirstDate.Year, 1, 1))


                ' AccruedVacationOnOffDaysPaid is passed as the ExcludeOffDays argument, so when
                ' that flag is set the scheduled off days are taken out of the benefit days.
                Return GetEmployeeVacationBenefitDaysCount(Employee, PayrollMonth, BalanceCalculationPayrollMonth,
                 MonthDaysModeCode, AccruedVacationOnOffDaysPaid)

            ' Paired modes share one count. For example, Paid and PaymentMethod2VacationDays both
            ' return the paid regular days plus the paid leave conversion days.
            Case PayrollCalculationVacationModes.Paid, PayrollCalculationVacationModes.PaymentMethod2VacationDays
                Return GetEmployeePaidVacationDaysCountForPayrollCalculation(Employee, MonthDaysModeCode,
                AccruedVacationOnOffDaysPaid, VacationPeriodStartDate, VacationPeriodEndDate,
                PayrollMonth.EndDate)

            ' Three modes share the unpaid count: Unpaid, PaymentMethod3VacationDays and
            ' SocialSecurityVacationDays.
            Case PayrollCalculationVacationModes.Unpaid, PayrollCalculationVacationModes.PaymentMethod3VacationDays, PayrollCalculationVacationModes.SocialSecurityVacationDays
                Return GetEmployeeUnPaidVacationDaysCountForPayrollCalculation(Employee,
                MonthDaysModeCode, AccruedVacationOnOffDaysPaid, VacationPeriodStartDate,
                VacationPeriodEndDate, PayrollMonth.EndDate)

            ' Due modes count unpaid types together with paid types flagged AffectsDueSalary.
            Case PayrollCalculationVacationModes.Due, PayrollCalculationVacationModes.PaymentMethod4VacationDays
                Return GetEmployeeDueVacationDaysCountForPayrollCalculation(Employee, MonthDaysModeCode,
                AccruedVacationOnOffDaysPaid, VacationPeriodStartDate, VacationPeriodEndDate,
                PayrollMonth.EndDate)

            ' These modes count only the scheduled off days inside paid accrued entries.
            Case PayrollCalculationVacationModes.AccruedPaidOnOff, PayrollCalculationVacationModes.AccruedPaidVacationOnOffDays
                Return GetEmployeeAccruedPaidVacationDaysOnOffDayCountForPayrollCalculation(
                Employee, MonthDaysModeCode, AccruedVacationOnOffDaysPaid, VacationPeriodStartDate,
                VacationPeriodEndDate, PayrollMonth.EndDate)

            Case PayrollCalculationVacationModes.UnpaidOnOff, PayrollCalculationVacationModes.UnPaidVacationOnOffDays
                Return GetEmployeeUnPaidVacationDaysOnOffDayCountForPayrollCalculation(
                Employee, MonthDaysModeCode, AccruedVacationOnOffDaysPaid, VacationPeriodStartDate,
                VacationPeriodEndDate, PayrollMonth.EndDate)

            Case PayrollCalculationVacationModes.OnClosedMonth
                ' The part of the vacation period that lies before the payroll month's first date
                ' belongs to the month before, already closed.
                If VacationPeriodStartDate = Nothing OrElse VacationPeriodStartDate >= PayrollMonth.FirstDate Then Return 0
                ' Worked example: this month's FirstDate is day 1 and the vacation period runs
                ' from day 26 of the previous month to day 25 of this one. The closed part is then
                ' day 26 to the last day of the previous month, and its paid and unpaid counts are
                ' added together.
                Dim ClosedMonthEndDate As Date = If(VacationPeriodEndDate < PayrollMonth.FirstDate, VacationPeriodEndDate, PayrollMonth.FirstDate.AddDays(-1))
                Return GetEmployeePaidVacationDaysCountForPayrollCalculation(Employee, MonthDaysModeCode,
                AccruedVacationOnOffDaysPaid, VacationPeriodStartDate, ClosedMonthEndDate, PayrollMonth.EndDate) +
                GetEmployeeUnPaidVacationDaysCountForPayrollCalculation(Employee, MonthDaysModeCode,
                AccruedVacationOnOffDaysPaid, VacationPeriodStartDate, ClosedMonthEndDate, PayrollMonth.EndDate)

            Case PayrollCalculationVacationModes.PaidOnCurrentMonth, PayrollCalculationVacationModes.UnpaidOnCurrentMonth
                ' The part of the vacation period from the payroll month's first date on.
                If VacationPeriodEndDate = Nothing OrElse VacationPeriodEndDate < PayrollMonth.FirstDate Then Return 0
                ' The current part starts at the later of the period start and FirstDate; with the
                ' period above, it runs from day 1 to day 25.
                Dim CurrentMonthStartDate As Date = If(VacationPeriodStartDate > PayrollMonth.FirstDate, VacationPeriodStartDate, PayrollMonth.FirstDate)
                If PayrollCalculationVacationMode = PayrollCalculationVacationModes.PaidOnCurrentMonth Then
                    Return GetEmployeePaidVacationDaysCountForPayrollCalculation(Employee, MonthDaysModeCode,
                    AccruedVacationOnOffDaysPaid, CurrentMonthStartDate, VacationPeriodEndDate, PayrollMonth.EndDate)
                End If
                Return GetEmployeeUnPaidVacationDaysCountForPayrollCalculation(Employee, MonthDaysModeCode,
                AccruedVacationOnOffDaysPaid, CurrentMonthStartDate, VacationPeriodEndDate, PayrollMonth.EndDate)

        End Select

        ' Reached only when the mode matches none of the cases above.
        Return 0

    End Function

    ''' <summary>
    ''' An entry belongs to the period by its start date alone, with both ends included. An entry
    ''' that starts before PeriodStartDate is left out even if it runs into the period, which is why
    ''' entries are kept split at payroll cut-offs.
    ''' </summary>
    Public Function GetEmployeeVacationsWithinPeriod(ClusterCode As String, PropertyCode As String,
    EmployeeNumber As String, PeriodStartDate As DateTime, PeriodEndDate As DateTime) As _
        IQueryable(Of EmployeeVacation) Implements IHR.GetEmployeeVacationsWithinPeriod

        Dim Vacations = GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber)

        Return (From Vacation In Vacations
                Where Vacation.StartDate >= PeriodStartDate AndAlso Vacation.StartDate <= PeriodEndDate)
    End Function

    ''' <summary>
    ''' This Function Deletes The Given Record Of Employee Vacation From The Database.
    ''' </summary>
    ''' <param name="EmployeeVacation">The Instance Of EmployeeVacation That Is To Be Deleted.</param>
    ''' <param name="UserID">The ID Of User Who Is To Delete The EmployeeVacation</param>
    ''' <param name="ApplyValidation">A Boolean Value Indicating Whether Or Not Validations Should Be Applied.</param>
    Public Sub DeleteEmployeeVacation(EmployeeVacation As EmployeeVacation, UserID As Integer?,
    ApplyValidation As Boolean, Commit As Boolean) Implements IHR.DeleteEmployeeVacation

        ' Validation runs with the HumanResources module's block rule and treats the entry as a
        ' non-prepayment vacation. The validator takes a plain Integer, so UserID must have a
        ' value when ApplyValidation is set.
        If ApplyValidation Then ValidateDeleteEmployeeVacation(EmployeeVacation, UserID, False, "HumanResources")

        Dim Employee = GetEmployee(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode,
        EmployeeVacation.EmployeeNumber)

        Dim PersistenceEmployeeVacation As New EmployeeVacationPrst(DataContext)
        ' The entity is only marked for removal here. The attendance, mode "4" and balance steps
        ' below run in the same context, and Commit decides whether they are all saved together.
        PersistenceEmployeeVacation.Delete(EmployeeVacation, False)

        ' System-added entries skip the day-by-day attendance updates below.
        If Not EmployeeVacation.AddedBySystem Then

            ' DateDiff gives the offset of the last day, so looping from 0 to that value covers
            ' every day from the start to EndDate. EndDate must have a value here.
            Dim VacationDayCount = (DateDiff(DateInterval.Day, EmployeeVacation.StartDate.Date, EmployeeVacation.EndDate.Value))
            For i As Integer = 0 To VacationDayCount

                ' For regular debit entries (flag "N"), each day's attendance sheet has its
                ' vacation type cleared by passing Nothing.
                If EmployeeVacation.AdjustmentFlag = "N" Then
                    GetTK().UpdateEmployeeAttendanceSheetVacationType(EmployeeVacation.ClusterCode,
                    EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber,
                    DateAdd(DateInterval.Day, i, EmployeeVacation.StartDate), Nothing, UserID, False)
                End If

                ' Credit entries flagged "D" go through the attendance update for deleted credit
                ' vacations on off days. And evaluates both sides, but both are plain property
                ' reads.
                If EmployeeVacation.AdjustmentFlag = "D" And EmployeeVacation.Credit Then


                    GetTK().UpdateEmployeeAttendanceSheetForDeleteingCreditVacationOnOffDay(
                     EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber,
                    DateAdd(DateInterval.Day, i, EmployeeVacation.StartDate.Date), False)
                End If

            Next

        End If
        ' This is the payroll month that contains the vacation's start; its StartDate and EndDate
        ' bound the mode "4" adjustment rerun.
        Dim PayrollMonth = GetST().GetFakePayrollMonth(EmployeeVacation.ClusterCode,
        EmployeeVacation.PropertyCode, EmployeeVacation.StartDate)

        ' Mode "4" adjustment entries depend on all regular entries in the period, so they are
        ' rebuilt after every delete. The description text comes from the MonthDaysAdjustment
        ' lexicon entry.
        If GetST().GetProperty(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode).MainSetup.MonthDaysModeCode = "4" Then _
            AdjustEmployeeVacationsForWorkingDaysMonthMode(EmployeeVacation.ClusterCode,
        EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, Employee,
        PayrollMonth.StartDate, PayrollMonth.EndDate,
        New AnonymousTypes.SystemLexicon("MonthDaysAdjustment").LexiconValue)


        Dim CurrentPayrollMonth = GetCurrentPayrollMonth(EmployeeVacation.ClusterCode,
        EmployeeVacation.PropertyCode)

        ' Balances are recalculated against the current payroll month, not the vacation's own
        ' month.
        CalculateEmployeeVacationCurrentBalances(Employee, CurrentPayrollMonth, False)

        If Commit Then DataContext.SaveChanges()

    End Sub

    ''' <summary>
    ''' Totals the days of a set of vacation entries within a period. Entries flagged "N", "D" and
    ''' "A" count calendar days clipped to the period. Entries flagged "B" count actual days from
    ''' GetActualVacationDays over their own full dates. Entries with any other flag add nothing.
    ''' </summary>
    Public Function GetEmployeeVacationDays(EmployeeVacations As List(Of EmployeeVacation),
    VacationPeriodStartDate As Date, VacationPeriodEndDate As Date, MonthDaysModeCode As String,
    AccruedVacationsOnOffDaysPaid As Boolean) As Decimal Implements IHR.GetEmployeeVacationDays



        Dim BackToWorkVacations As List(Of EmployeeVacation) = EmployeeVacations.Where(Function(Vacation)
                                                                                           Return Vacation.AdjustmentFlag = "B"
                                                                                       End Function).ToList


        Dim VacationNotBackToWorkLinq = EmployeeVacations.Where(Function(Vacation)
                                                                    Return Vacation.AdjustmentFlag =
                                                                    "N" OrElse Vacation.AdjustmentFlag = "D" OrElse
                                                                    Vacation.AdjustmentFlag = "A"
                                                                End Function)

        ' Each entry is clipped: a start on or before the period start becomes the period start,
        ' and an end on or after the period end becomes the period end. For example, a period of
        ' days 1 to 30 and an entry from day 25 to day 4 of the next month give 25 to 30, a
        ' difference of 5. EndDate must have a value for these flags.
        Dim Vacationdates = (From Vacation In VacationNotBackToWorkLinq
                             Select
                                 StartDate = If(Vacation.StartDate <= VacationPeriodStartDate,
                                                VacationPeriodStartDate, Vacation.StartDate.Date),
                                 EndDate = If(Vacation.EndDate >= VacationPeriodEndDate, VacationPeriodEndDate, Vacation.EndDate.Value.Date),
                             DayDifference = DateDiff(DateInterval.Day,
                                                      If(Vacation.StartDate <= VacationPeriodStartDate,
                                                         VacationPeriodStartDate, Vacation.StartDate.Date),
                                                      If(Vacation.EndDate >= VacationPeriodEndDate,
                                                         VacationPeriodEndDate, Vacation.EndDate.Value.Date))).ToList

        ' One is added per entry to make each clipped range inclusive, so a difference of 5
        ' becomes 6 days. The sum is a Double and is converted to Decimal at the return.
        Dim sum As Double = Vacationdates.Sum(Function(Vacation)
                                                  Return Vacation.DayDifference + 1
                                              End Function)

        ' Each "B" entry looks up its employee and its main setup again and is counted over its
        ' unclipped dates.
        Dim DayCountLinq = (From Vacation In BackToWorkVacations Select
                        GetActualVacationDays(GetST(), GetTK(), GetEmployee(Vacation.ClusterCode, Vacation.PropertyCode, Vacation.EmployeeNumber),
                                                         Vacation.VacationTypeCode, Vacation.StartDate, Vacation.EndDate.Value, MonthDaysModeCode,
                                                         AccruedVacationsOnOffDaysPaid, GetST().GetMainSetup(Vacation.ClusterCode, Vacation.PropertyCode).AdjustForSalaryOverpayment))

        Dim DayCount = DayCountLinq.Sum()


        Return CDec(sum + DayCount)

    End Function

    ''' <summary>
    ''' Checks the delete rules in order, and the first failure throws its own exception. The rules
    ''' are: the module block for users without the block right; a blocked employee in the current
    ''' pay month (these first two are skipped for prepayment vacations); a start before the current
    ''' payroll month's StartDate; a posted payroll month; a posted entry; an entry added by TK or
    ''' by the system; a protected workflow request; and approved attendance for credit entries.
    ''' </summary>
    Private Sub ValidateDeleteEmployeeVacation(ByVal EmployeeVacation As Entities.EmployeeVacation _
                                             , ByVal UserId As Integer _
                                             , ByVal PrepaymentVacation As Boolean _
                                             , ByVal ModuleName As String)

        Dim CurrentMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)
        Dim PayrollStartDate As Date
        Dim PropertyInfo As Entities.Property = GetST().GetProperty(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)

        Dim UserFlagsInfo As Entities.Extensions.SystemViews.Rights.UserFlags = GetST().GetUserFlags(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, UserId)
        If PrepaymentVacation = False Then

            If ModuleName = "HumanResources" Then
                ' And evaluates both operands. The exception is thrown only when the property is
                ' blocked and the user lacks CanBlockHumanResources.
                If PropertyInfo.HRBlocked = True And UserFlagsInfo.CanBlockHumanResources = False Then
                    Throw New HumanResourcesIsBlockedException()
                End If
            ElseIf ModuleName = "Timekeeping" Then
                If PropertyInfo.TKBlocked = True And UserFlagsInfo.CanBlockTimekeeping = False Then
                    Throw New TimeKeepingIsBlockedException()
                End If
            End If

            If IsEmployeeBlocked(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, CurrentMonth.PayMonth) Then
                Throw New EmployeeIsBlockedException(EmployeeVacation.EmployeeNumber)
            End If

        End If

        PayrollStartDate = CurrentMonth.StartDate
        If EmployeeVacation.StartDate < PayrollStartDate Then
            Throw New DeleteVacationStartDateException()
        End If

        ' Checks the Posted flag of the payroll month that contains the start. If no month is
        ' found, this check is skipped.
        Dim ThePayrollMonth As PayrollMonth = GetST().GetFakePayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.StartDate)
        If Not ThePayrollMonth Is Nothing Then
            If ThePayrollMonth.Posted = True Then
                Throw New DeleteVacationPostedPayrollMonthException()
            End If
        End If
        If EmployeeVacation.Posted = True Then
            Throw New DeleteVacationPostedException()
        End If
        If EmployeeVacation.AddedByTK = True Then
            Throw New DeleteVacationAddedByTKException()
        End If
        If EmployeeVacation.AddedBySystem = True Then
            Throw New DeleteVacationAddedBySystemException()
        End If
        Dim WFRequestTypeInfo As Raldano.Daltedex.Entities.WFRequestType = Nothing
        ' Deletion is blocked only when the workflow request's type has RequestTypeID 1 and its
        ' protection flag is set. GetWFRequest must find the request, because its type is read
        ' directly.
        If EmployeeVacation.WFRequestID IsNot Nothing Then
            WFRequestTypeInfo = GetWFRequest(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.WFRequestID).WFRequestType
            If WFRequestTypeInfo.RequestTypeID = 1 AndAlso WFRequestTypeInfo.ProtectedInBayan = True Then
                Throw New DeleteVacationAddedByWFException()
            End If
        End If

        ' A credit entry other than an adjustment (flag "A") cannot be deleted while any day of
        ' its range has approved attendance. An entry without an end date skips this test.
        If EmployeeVacation.Credit = True And
            EmployeeVacation.AdjustmentFlag <> "A" Then
            If EmployeeVacation.EndDate IsNot Nothing Then
                If GetTK().AttendancePeriodIsApproved(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.StartDate, EmployeeVacation.EndDate.Value) = True Then
                    Throw New DeleteVacationsInApprovedOrPostedDatesException()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stretches NewEndDate one day per pass toward TheMonthEndDate, never past OriginalEndDate,
    ''' and spends one unit of BeginVacationDays per pass, even on passes where the end no longer
    ''' moves. The budget is ByRef, so what is left carries over to the next piece. Starting at day
    ''' 25 with a month end of 31 and a budget of 12, it ends at day 31 with a budget of 6.
    ''' </summary>
    Private Sub UpdateSplittedVacationPeriod(ByRef NewStartDate As Date _
                                            , ByRef NewEndDate As Date _
                                            , ByRef BeginVacationDays As Decimal _
                                            , ByVal TheMonthEndDate As Date _
                                            , ByVal OriginalEndDate As Date)
        ' The loop stops at the month end or when the budget reaches 0. Once the end has reached
        ' OriginalEndDate before the month end, the remaining passes only run the budget down to
        ' 0.
        Do While NewEndDate < TheMonthEndDate And BeginVacationDays <> 0
            If NewEndDate <> OriginalEndDate Then
                NewEndDate = DateAdd(DateInterval.Day, 1, NewEndDate)
            End If
            BeginVacationDays = BeginVacationDays - 1
        Loop

    End Sub

    ''' <summary>
    ''' Builds one view row for a split piece. The row carries the employee's and the vacation
    ''' type's names and the signed day count from GetEmployeeVacationDays. Balances stay Nothing,
    ''' and the row is marked not posted and not system-added. Both the employee and the vacation
    ''' type must exist, because their names are read without checks.
    ''' </summary>
    Private Sub AddSplitVacation(ByRef EmployeesVacations As List(Of Vacation) _
                                , ByVal ClusterCode As String _
                                , ByVal PropertyCode As String _
                                , ByVal EmployeeNumber As String _
                                , ByVal VacationTypeCode As String _
                                , ByVal StartDate As Date _
                                , ByVal EndDate As Date _
                                , ByVal Adjustment As Boolean _
                                , ByVal Credit As Boolean _
                                , ByVal Description As String)

        Dim EmployeeInfo = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        Dim VactionType = GetST().GetVacationType(ClusterCode, PropertyCode, VacationTypeCode)
        Dim VacationInfo As New Entities.Extensions.Views.HR.Transactions.Vacation
        With VacationInfo
            .ClusterCode = ClusterCode
            .PropertyCode = PropertyCode
            .EmployeeNumber = EmployeeNumber
            .EmployeeShortName = EmployeeInfo.EmployeeShortName
            .EmployeeShortNameAlternate = EmployeeInfo.EmployeeShortNameAlternate
            .EmployeeStandardName = EmployeeInfo.EmployeeStandardName
            .EmployeeStandardNameAlternate = EmployeeInfo.EmployeeStandardNameAlternate
            .EmployeeFullName = EmployeeInfo.EmployeeFullName
            .EmployeeFullNameAlternate = EmployeeInfo.EmployeeFullNameAlternate
            .VacationTypeCode = VacationTypeCode
            .VacationTypeName = VactionType.VacationTypeName
            .VacationTypeNameAlternate = VactionType.VacationTypeNameAlternate
            .AccruedVacation = VactionType.Accrued
            .StartDate = StartDate
            .EndDate = EndDate
            .BalanceBefore = Nothing
            .BalanceAfter = Nothing
            .CurrentBalance = Nothing
            ' Credit pieces count calendar days, and debit pieces count negative actual days.
            .VacationDays = GetEmployeeVacationDays(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, StartDate, EndDate, Credit)
            .VacationDescription = Description
            .Credit = Credit
            .Posted = False
            .AddedBySystem = False
            .AddedByTK = False
            .Adjustment = Adjustment

        End With
        EmployeesVacations.Add(VacationInfo)

    End Sub

    ''' <summary>
    ''' Regular entries are debits flagged "N" (Credit False) that start within the period.
    ''' </summary>
    Private Function GetEmployeeRegularVacationsWithinPeriod(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PeriodStartDate As Date, PeriodEndDate As Date) As IQueryable(Of EmployeeVacation)
        Return GetEmployeeVacationsWithinPeriodByAdjustmentFlag(ClusterCode, PropertyCode, EmployeeNumber, PeriodStartDate, PeriodEndDate, "N").Where(Function(x) x.Credit = False)
    End Function

    ''' <summary>
    ''' Leave conversion entries are debits flagged "L". Callers pass the payroll month end as both
    ''' period bounds, so only entries that start on exactly that date are picked.
    ''' </summary>
    Private Function GetEmployeeLeaveConversionVacationsWithinPeriod(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PeriodStartDate As Date, PeriodEndDate As Date) As IQueryable(Of EmployeeVacation)
        Return GetEmployeeVacationsWithinPeriodByAdjustmentFlag(ClusterCode, PropertyCode, EmployeeNumber, PeriodStartDate, PeriodEndDate, "L").Where(Function(x) x.Credit = False)
    End Function

        ''' <summary>
        ''' Counts the actual days of a vacation range for one employee. Outside mode "4", the
        ''' result is the calendar days less each scheduled off day or public holiday, but only for
        ''' types based on working days. In mode "4", off days are also removed when accrued
        ''' vacations on off days are not paid. A range inside one pay month is also capped at 30
        ''' less the employee's off days. Shortage days are added back when the whole payroll period
        ''' is on vacation and the overpayment adjustment is set.
        ''' </summary>
        Private Function GetActualVacationDays(ByVal STManager As Interfaces.ST.IST, ByVal TKManager As Interfaces.TK.ITK, ByVal Employee As Entities.Employee, ByVal VacationTypeCode As String, ByVal StartDate As Date, ByVal EndDate As Date, MonthDaysModeCode As String, ByVal AccruedVacationOnOffDaysPaid As Boolean, ByVal AdjustForSalaryOverpayment As Boolean) As Decimal

            Dim FakeStartDate = StartDate

            Dim VacationType = GetST().GetVacationType(Employee.ClusterCode, Employee.PropertyCode, VacationTypeCode)

            Dim RequestedDays As Decimal = 0
            '-------------------------------------------------------------------------------------------------

            If MonthDaysModeCode = "4" Then
                ' These are the pay months of the first and last day; the cap and shortage logic
                ' applies only when both fall in the same pay month.
                Dim FirstPayrollMonth = STManager.GetFakePayrollMonth(Employee.ClusterCode, Employee.PropertyCode, FakeStartDate)
                Dim SecondPayrollMonth = STManager.GetFakePayrollMonth(Employee.ClusterCode, Employee.PropertyCode, EndDate)

                Dim OverPayrollMonth As Boolean = False
                Dim OverPayrollShortageEndingDate As Boolean = False
                Dim DaysAfterPayrollEndingDate As Decimal = 0
                Dim OverPayrollShortageEndingDateDays As Decimal = 0

                ' The count starts from the inclusive calendar days, and the loops below subtract
                ' one for each excluded day.
                RequestedDays = DateAndTime.DateDiff(DateInterval.Day, FakeStartDate, EndDate) + 1

                If Not AccruedVacationOnOffDaysPaid Then

                    ' When accrued vacations on off days are not paid, working-day types lose both
                    ' off days and public holidays, and other types lose off days only. Or
                    ' evaluates both queries for every day.
                    For SD As Integer = 0 To DateAndTime.DateDiff(DateInterval.Day, FakeStartDate, EndDate)
                        Dim CurrentDate As Date = DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)
                        If VacationType.VacationDaysBasedonWorkingDays Then
                            If TKManager.EmployeeHasScheduledOffDay(Employee, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Or GetTK().PublicHolidayExists(Employee.ClusterCode, Employee.PropertyCode, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Then
                                RequestedDays -= 1
                            End If
                        Else
                            If TKManager.EmployeeHasScheduledOffDay(Employee, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Then
                                RequestedDays -= 1
                            End If
                        End If
                    Next

                    ' Same pay month: remaining = payroll period days − scheduled off days inside
                    ' the vacation − (30 − OffDaysPerMonth). For a 28-day period with 4 off days
                    ' in the vacation and 4 per month, remaining is 28 − 4 − 26 = −2, a shortage
                    ' of 2. The cap is always switched on in this branch.
                    If FirstPayrollMonth.PayMonth = SecondPayrollMonth.PayMonth Then
                        OverPayrollMonth = True

                        DaysAfterPayrollEndingDate = 30 - Employee.OffDaysPerMonth

                        Dim MonthOffDaysCount = TKManager.GetEmployeeScheduledOffDaysCountOnPeriod(Employee, FakeStartDate, EndDate)

                        Dim FirstPayrollTotalRealDays As Integer = DateAndTime.DateDiff(DateInterval.Day, FirstPayrollMonth.StartDate, FirstPayrollMonth.EndDate) + 1

                        Dim remainingDays As Decimal = FirstPayrollTotalRealDays - MonthOffDaysCount - (30 - Employee.OffDaysPerMonth)

                        If remainingDays < 0 Then
                            OverPayrollShortageEndingDate = True
                            OverPayrollShortageEndingDateDays = Math.Abs(remainingDays)
                        End If
                    End If
                Else
                    ' When accrued vacations on off days are paid, off days stay in the count,
                    ' except that working-day types still lose off days and holidays.
                    If VacationType.VacationDaysBasedonWorkingDays Then
                        For SD As Integer = 0 To DateAndTime.DateDiff(DateInterval.Day, FakeStartDate, EndDate)
                            Dim CurrentDate As Date = DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)
                            If TKManager.EmployeeHasScheduledOffDay(Employee, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Or GetTK().PublicHolidayExists(Employee.ClusterCode, Employee.PropertyCode, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Then
                                RequestedDays -= 1
                            End If
                        Next
                    End If

                    ' Same pay month: a positive remaining switches the cap on. For example, a
                    ' 31-day period with 4 off days in the vacation and 4 per month gives 31 − 4 −
                    ' 26 = 1. A negative remaining records a shortage, and exactly 0 does neither.
                    If FirstPayrollMonth.PayMonth = SecondPayrollMonth.PayMonth Then
                        DaysAfterPayrollEndingDate = 30 - Employee.OffDaysPerMonth

                        Dim MonthOffDaysCount = TKManager.GetEmployeeScheduledOffDaysCountOnPeriod(Employee, FakeStartDate, EndDate)
                        Dim currentPayrollMonthFinalOffDays = CInt(Employee.OffDaysPerMonth)

                        Dim TotalDaysOfCurrentPayrollMonth As Integer = DateAndTime.DateDiff(DateInterval.Day, FirstPayrollMonth.StartDate, FirstPayrollMonth.EndDate) + 1

                        Dim remainingDays As Decimal = TotalDaysOfCurrentPayrollMonth - MonthOffDaysCount - (30 - currentPayrollMonthFinalOffDays)

                        If remainingDays > 0 Then 'days should be added
                            OverPayrollMonth = True

                            DaysAfterPayrollEndingDate = TotalDaysOfCurrentPayrollMonth - remainingDays
                        ElseIf remainingDays < 0 Then
                            OverPayrollShortageEndingDate = True
                            OverPayrollShortageEndingDateDays = Math.Abs(remainingDays)
                        End If
                    End If
                End If

                ' Under the cap, the payable days are 30 less the employee's monthly off days,
                ' whatever the month's length.
                If OverPayrollMonth Then
                    Dim PayrollMonthDays As Decimal = 30 - Employee.OffDaysPerMonth

                    ' The days already taken in the pay month come from
                    ' GetEmployeeTotalTakenVacationDaysByPayrollMonth.
                    Dim actualPaidVacationDays As Decimal = GetEmployeeTotalTakenVacationDaysByPayrollMonth(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, FirstPayrollMonth)

                    If actualPaidVacationDays > 0 Then 'total paid days for the employee for this payroll salary

                        ' Takes out of that total the stored days of existing "N" entries that
                        ' start on the same date. The test -CInt(EV.Credit) = 0 selects Credit
                        ' False entries, because CInt(True) is -1 in Visual Basic.
                        Dim previousCreditVacaionDays = From EV In GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
                                                        Where EV.AdjustmentFlag = "N" AndAlso EV.StartDate = FakeStartDate And -CInt(EV.Credit) = 0
                        Dim previousPayrollVacationDays As Decimal = 0
                        If previousCreditVacaionDays.Count > 0 Then
                            previousPayrollVacationDays = previousCreditVacaionDays.Sum(Function(x) Math.Abs(x.VacationDays))
                        End If

                        ' The subtraction is skipped when it would make the total negative.
                        If actualPaidVacationDays >= previousPayrollVacationDays Then
                            actualPaidVacationDays = actualPaidVacationDays - previousPayrollVacationDays
                        End If
                    End If

                    '--------------------------------------------
                    If actualPaidVacationDays + RequestedDays > PayrollMonthDays Then
                        ' Example: with 26 payable days, 20 already taken and 10 requested make
                        ' 30, which is 4 over, so 6 days are returned.
                        Dim overVacationDays = (actualPaidVacationDays + RequestedDays) - PayrollMonthDays
                        RequestedDays = RequestedDays - overVacationDays
                    End If
                End If
                '-------------------------------------------------------------------------------------------------

                If AdjustForSalaryOverpayment AndAlso OverPayrollShortageEndingDate Then
                    ' With overpayment adjustment and a shortage, the shortage is added back when
                    ' this vacation, together with the other regular debit entries starting in the
                    ' same payroll period, covers exactly all of that period's calendar days.
                    Dim employeeVacations = From EV In GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) Select EV
                    Dim actualPaidCreditVacationDays As Decimal = 0
                    Dim creditLaterVacationDays = employeeVacations.Where(Function(v) v.AdjustmentFlag = "N" And v.Credit = False And v.StartDate >= FirstPayrollMonth.StartDate And v.StartDate <= FirstPayrollMonth.EndDate And v.StartDate <> FakeStartDate)
                    If Not creditLaterVacationDays.FirstOrDefault() Is Nothing Then
                        ' The other entries count their inclusive calendar days, and Math.Abs
                        ' keeps each one positive.
                        actualPaidCreditVacationDays = creditLaterVacationDays.Sum(Function(x) Math.Abs(DateAndTime.DateDiff(DateInterval.Day, x.StartDate.Date, x.EndDate.Value) + 1))
                    End If

                    ' Example: in a 28-day period, an earlier entry of 10 days and this one of 18
                    ' days make 28, so the 2 shortage days are added to the count.
                    If actualPaidCreditVacationDays + (DateAndTime.DateDiff(DateInterval.Day, FakeStartDate, EndDate) + 1) = DateAndTime.DateDiff(DateInterval.Day, FirstPayrollMonth.StartDate, FirstPayrollMonth.EndDate) + 1 Then
                        RequestedDays += OverPayrollShortageEndingDateDays
                    End If
                End If
            Else
                ' In other modes, the count is the calendar days less each scheduled off day or
                ' public holiday for working-day types; any other type keeps all its calendar
                ' days.
                RequestedDays = DateAndTime.DateDiff(DateInterval.Day, FakeStartDate, EndDate) + 1
                If VacationType.VacationDaysBasedonWorkingDays Then
                    For SD As Integer = 0 To DateAndTime.DateDiff(DateInterval.Day, FakeStartDate, EndDate)
                        Dim CurrentDate As Date = DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)
                        If TKManager.EmployeeHasScheduledOffDay(Employee, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Or GetTK().PublicHolidayExists(Employee.ClusterCode, Employee.PropertyCode, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Then
                            RequestedDays -= 1
                        End If
                    Next
                End If
            End If
            '-------------------------------------------------------------------------------------------------

            Return RequestedDays
        End Function

    ''' <summary>
    ''' Get the paid vacation days count for the employee during the payroll period
    ''' </summary>
    ''' <param name="Employee">The employee object</param>
    ''' <param name="MonthDaysModeCode">The month days mode to use to calculate the daily amount</param>
    ''' <param name="AccruedVacationOnOffDaysPaid">Flag stating whether accrued vacations on off days are paid</param>
    ''' <param name="EmployeeVacationPeriodStartDate">Employee vacation period start date</param>
    ''' <param name="EmployeeVacationPeriodEndDate">Employee vacation period end date</param>
    ''' <param name="PayrollMonthEndDate">The payroll month end date</param>
    Private Function GetEmployeePaidVacationDaysCountForPayrollCalculation(Employee As Employee, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, EmployeeVacationPeriodStartDate As Date, EmployeeVacationPeriodEndDate As Date, PayrollMonthEndDate As Date) As Decimal
        Dim VacationsCount As Decimal
        Dim PaidVacations As List(Of EmployeeVacation)
        Dim PaidVacationDaysCount As Decimal
        Dim LeaveConversionVacations As List(Of EmployeeVacation)
        Dim LeaveConversionVacationsDaysCount As Decimal

        ' Only paid types are counted here. Each entry goes through
        ' GetVacationItemAffectingPayrollRegularSalaryCount, which leaves out off days in mode "4"
        ' and gives 0 to entries without an end date.
        PaidVacations = GetEmployeeRegularVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeVacationPeriodStartDate, EmployeeVacationPeriodEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = True).ToList

        PaidVacationDaysCount = (From Vacation In PaidVacations
                                 Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.Paid, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)).Sum

        '   we should check if vacation as leave conversion->it is paid-> leave count >0 [employee]

        LeaveConversionVacations = GetEmployeeLeaveConversionVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonthEndDate, PayrollMonthEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = True).ToList

        ' Leave conversion entries are those that start on the payroll month's end date; they are
        ' counted the same way as the regular ones.
        LeaveConversionVacationsDaysCount = (From Vacation In LeaveConversionVacations
                                             Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.Paid, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)).Sum


        VacationsCount = PaidVacationDaysCount + LeaveConversionVacationsDaysCount

        Return VacationsCount
    End Function

    ''' <summary>
    ''' Get the unpaid vacation days count for the employee during the payroll period
    ''' </summary>
    ''' <param name="Employee">The employee object</param>
    ''' <param name="MonthDaysModeCode">The month days mode to use to calculate the daily amount</param>
    ''' <param name="AccruedVacationOnOffDaysPaid">Flag stating whether accrued vacations on off days are paid</param>
    ''' <param name="EmployeeVacationPeriodStartDate">Employee vacation period start date</param>
    ''' <param name="EmployeeVacationPeriodEndDate">Employee vacation period end date</param>
    ''' <param name="PayrollMonthEndDate">The payroll month end date</param>
    Private Function GetEmployeeUnPaidVacationDaysCountForPayrollCalculation(Employee As Employee, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, EmployeeVacationPeriodStartDate As Date, EmployeeVacationPeriodEndDate As Date, PayrollMonthEndDate As Date) As Decimal
        Dim VacationsCount As Decimal
        Dim UnPaidVacations As List(Of EmployeeVacation)
        Dim UnPaidVacationDaysCount As Decimal
        Dim LeaveConversionVacations As List(Of EmployeeVacation)
        Dim LeaveConversionVacationsDaysCount As Decimal

        ' Only unpaid types are counted here, using the same per-entry rule as the paid count.
        UnPaidVacations = GetEmployeeRegularVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeVacationPeriodStartDate, EmployeeVacationPeriodEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = False).ToList

        UnPaidVacationDaysCount = (From Vacation In UnPaidVacations
                                   Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.UnPaid, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)).Sum


        LeaveConversionVacations = GetEmployeeLeaveConversionVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonthEndDate, PayrollMonthEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = False).ToList

        LeaveConversionVacationsDaysCount = (From Vacation In LeaveConversionVacations
                                             Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.UnPaid, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)).Sum

        VacationsCount = UnPaidVacationDaysCount + LeaveConversionVacationsDaysCount

        Return VacationsCount
    End Function

    ''' <summary>
    ''' Get the due vacation days count for the employee during the payroll period
    ''' </summary>
    ''' <param name="Employee">The employee object</param>
    ''' <param name="MonthDaysModeCode">The month days mode to use to calculate the daily amount</param>
    ''' <param name="AccruedVacationOnOffDaysPaid">Flag stating whether accrued vacations on off days are paid</param>
    ''' <param name="EmployeeVacationPeriodStartDate">Employee vacation period start date</param>
    ''' <param name="EmployeeVacationPeriodEndDate">Employee vacation period end date</param>
    ''' <param name="PayrollMonthEndDate">The payroll month end date</param>
    Private Function GetEmployeeDueVacationDaysCountForPayrollCalculation(Employee As Employee, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, EmployeeVacationPeriodStartDate As Date, EmployeeVacationPeriodEndDate As Date, PayrollMonthEndDate As Date) As Decimal
        Dim VacationsCount As Decimal
        Dim UnPaidVacations As List(Of EmployeeVacation)
        Dim UnPaidVacationDaysCount As Decimal
        Dim LeaveConversionVacations As List(Of EmployeeVacation)
        Dim LeaveConversionVacationsDaysCount As Decimal

        ' The due count covers unpaid types and paid types flagged AffectsDueSalary, so a paid
        ' type with that flag counts both here and in the paid count.
        UnPaidVacations = GetEmployeeRegularVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeVacationPeriodStartDate, EmployeeVacationPeriodEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = False OrElse Vacation.VacationType.AffectsDueSalary = True).ToList

        UnPaidVacationDaysCount = (From Vacation In UnPaidVacations
                                   Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.Due, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)).Sum

        LeaveConversionVacations = GetEmployeeLeaveConversionVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonthEndDate, PayrollMonthEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = False OrElse Vacation.VacationType.AffectsDueSalary = True).ToList

        LeaveConversionVacationsDaysCount = (From Vacation In LeaveConversionVacations
                                             Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.Due, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)).Sum

        VacationsCount = UnPaidVacationDaysCount + LeaveConversionVacationsDaysCount
        Return VacationsCount
    End Function

    ''' <summary>
    ''' Get the accrued paid vacation days value on off days when they are paid for the employee during the payroll period 
    ''' </summary>
    ''' <param name="Employee">The employee object</param>
    ''' <param name="MonthDaysModeCode">The month days mode to use to calculate the daily amount</param>
    ''' <param name="AccruedVacationOnOffDaysPaid">Flag stating whether accrued vacations on off days are paid</param>
    ''' <param name="EmployeeVacationPeriodStartDate">Employee vacation period start date</param>
    ''' <param name="EmployeeVacationPeriodEndDate">Employee vacation period end date</param>
    ''' <param name="PayrollMonthEndDate">The payroll month end date</param>
    Private Function GetEmployeeAccruedPaidVacationDaysOnOffDayCountForPayrollCalculation(Employee As Employee, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, EmployeeVacationPeriodStartDate As Date, EmployeeVacationPeriodEndDate As Date, PayrollMonthEndDate As Date) As Decimal
        Dim VacationCount As Decimal
        Dim Vacations As IQueryable(Of EmployeeVacation)
        Dim PaidRegularVacations As IEnumerable(Of EmployeeVacation)
        Dim PaidLeaveConversionVacations As IEnumerable(Of EmployeeVacation)
        Dim PaidVacations As IEnumerable(Of EmployeeVacation)
        Dim VacationItemsAffectingPayrollRegularSalary As IEnumerable(Of EmployeeVacation)

        '   This case was not applied before, now all vacations affecting the regular salary
        '   no matter its type (paid/unpaid/due) but are marked as accured, 
        '   meaning that their days count included on off days, and should be costed to the regular salary.

        Vacations = GetEmployeeRegularVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeVacationPeriodStartDate, EmployeeVacationPeriodEndDate)

        ' Only paid types flagged Accrued are kept. The query stays deferred until ToList runs
        ' below.
        PaidRegularVacations = Vacations.Where(Function(Vacation) Vacation.VacationType.Paid = True AndAlso Vacation.VacationType.Accrued = True).AsEnumerable

        PaidLeaveConversionVacations = GetEmployeeLeaveConversionVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonthEndDate, PayrollMonthEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = True AndAlso Vacation.VacationType.Accrued = True).AsEnumerable

        PaidVacations = PaidRegularVacations.Concat(PaidLeaveConversionVacations)

        ' IsVacationItemAffectingPayrollRegularSalary drops entries without an end date before
        ' counting.
        VacationItemsAffectingPayrollRegularSalary = (From Vacation In PaidVacations
                                                      Where IsVacationItemAffectingPayrollRegularSalary(Employee, Vacation, EmployeeVacationType.Paid, MonthDaysModeCode, AccruedVacationOnOffDaysPaid) = True
                                                      Select Vacation).ToList

        ' With OffDaysOnly set, each entry adds its scheduled off days, and every entry adds 0
        ' when AccruedVacationOnOffDaysPaid is False. For example, an entry from day 3 to day 9
        ' with 2 off days adds 2.
        VacationCount = (From Vacation In VacationItemsAffectingPayrollRegularSalary
                         Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.Paid, MonthDaysModeCode, AccruedVacationOnOffDaysPaid, True)).Sum

        Return VacationCount
    End Function

        ''' <summary>
        ''' Sums the unpaid regular and leave conversion entries of the month by their stored
        ''' VacationDays, keeping each entry's sign, instead of counting days again from the dates.
        ''' </summary>
        Private Function GetEmployeeUnPaidVacationDaysOnOffDayCountForPayrollCalculation(ByVal Employee As Entities.Employee, ByVal MonthDaysModeCode As String, ByVal AccruedVacationOnOffDaysPaid As Boolean, ByVal EmployeeVacationPeriodStartDate As Date, ByVal EmployeeVacationPeriodEndDate As Date, ByVal PayrollMonthEndDate As Date) As Decimal

            'Get All Vacations Within The Month 
            Dim lclEmployeeVacations As List(Of EmployeeVacation) = GetEmployeeRegularVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeVacationPeriodStartDate, EmployeeVacationPeriodEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = False).ToList
            'Get All leave conversion Vacations That is effective on The Month End 
            Dim lclLeaveConversionVacations As List(Of EmployeeVacation) = GetEmployeeLeaveConversionVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonthEndDate, PayrollMonthEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = False).ToList

            Dim lclEmployeeVacationsResult = lclEmployeeVacations.Concat(lclLeaveConversionVacations).Where(Function(ConvertedVacation) ConvertedVacation.Credit = True).Sum(Function(ConvertedVacation) ConvertedVacation.VacationDays)

            Return lclEmployeeVacationsResult

        End Function

        ''' <summary>
        ''' Marks the employee's attendance row for the date as approved and posted under the given
        ''' vacation type, where Nothing clears the type. It also stamps the approver and the
        ''' current time and clears every hours field. When no row exists for the date, nothing
        ''' changes. The function always returns True, and Commit is passed to the update.
        ''' </summary>
        Private Function UpdateAttendanceSheet(ByVal ClusterCode As String, _
                                               ByVal PropertyCode As String, _
                                               ByVal EmployeeNumber As String, _
                                               ByVal TKDate As Date, _
                                               ByVal VacationTypeCode As String, _
                                               ByVal UserID As Integer?, _
                                               ByVal Commit As Boolean)

            Dim lclAttendanceSheet As TKDailySheet = GetTK().GetEmployeeAttendanceSheetByDate(ClusterCode, PropertyCode, EmployeeNumber, TKDate)

            If Not lclAttendanceSheet Is Nothing Then
                lclAttendanceSheet.VacationTypeCode = VacationTypeCode
                lclAttendanceSheet.Approved = True
                lclAttendanceSheet.ApprovedBy = UserID
                lclAttendanceSheet.ApprovedOn = Now
                lclAttendanceSheet.Posted = True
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
                Dim lclPrst As New Persistence.DBContext.TKDailySheetPrst(DataContext)
                lclPrst.Update(lclAttendanceSheet, Commit)
            End If
            Return True
        End Function

        ''' <summary>
        ''' A delete path that takes the entry by reference and uses the single-argument validator,
        ''' which also rewrites the attendance rows in the entry's range. It then reruns the mode
        ''' "4" adjustment for the payroll month containing the start date and recalculates balances
        ''' for that same month.
        ''' </summary>
        Public Sub DeleteEmployeeVacation(ByRef pmEmployeeVacation As Entities.EmployeeVacation, ByVal pmCommit As Boolean) Implements IHR.DeleteEmployeeVacation
            Dim lclPersistenceMgr As New Persistence.DBContext.EmployeeVacationPrst(DataContext)
            ValidateDeleteEmployeeVacation(pmEmployeeVacation)
            ' With pmCommit set, the delete is saved here, before the adjustment and balance steps
            ' run.
            lclPersistenceMgr.Delete(pmEmployeeVacation, pmCommit)
            If Not pmEmployeeVacation.EndDate = Nothing Then
                Dim lclVacationDays As Integer = CInt(DateDiff(DateInterval.Day, pmEmployeeVacation.StartDate.Date, pmEmployeeVacation.EndDate.Value))
                For i As Integer = 0 To lclVacationDays
                    If pmEmployeeVacation.Credit = True And Not pmEmployeeVacation.AdjustmentFlag = "A" Then
                    End If
                Next
            End If
            Dim lclFakePayrollMonth As PayrollMonth = GetST().GetFakePayrollMonth(pmEmployeeVacation.ClusterCode, pmEmployeeVacation.PropertyCode, pmEmployeeVacation.StartDate)
            Dim lclEmployee As Employee = GetEmployee(pmEmployeeVacation.ClusterCode, pmEmployeeVacation.PropertyCode, pmEmployeeVacation.EmployeeNumber)
            If GetST().GetProperty(pmEmployeeVacation.ClusterCode, pmEmployeeVacation.PropertyCode).MainSetup.MonthDaysModeCode = "4" Then
                AdjustEmployeeVacationsForWorkingDaysMonthMode(pmEmployeeVacation.ClusterCode, pmEmployeeVacation.PropertyCode, pmEmployeeVacation.EmployeeNumber, lclEmployee, lclFakePayrollMonth.StartDate, lclFakePayrollMonth.EndDate, New AnonymousTypes.SystemLexicon("MonthDaysAdjustment").LexiconValue)
            End If
            ' Unlike the other delete overload, this one recalculates balances against the
            ' vacation's own payroll month.
            CalculateEmployeeVacationCurrentBalances(lclEmployee, lclFakePayrollMonth, True)
        End Sub

    ''' <summary>
    ''' Validate Delete EmployeeVacation.
    ''' </summary>
    ''' <param name="EmployeeVacation">EmployeeVacation, EmployeeVacation to be validated.</param>
    Private Sub ValidateDeleteEmployeeVacation(EmployeeVacation As EmployeeVacation)

        ' version stays Nothing and is passed as the approver to UpdateAttendanceSheet below.
        Dim version As Integer? = Nothing
        Dim currentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)
        Dim vacationTypeDAL As New VacationTypePrst(DataContext)
        Dim vacationTypes = vacationTypeDAL.GetAll

        Dim vacationType = vacationTypes.Where(Function(t) t.ClusterCode = EmployeeVacation.ClusterCode _
            And t.PropertyCode = EmployeeVacation.PropertyCode _
            And t.VacationTypeCode = EmployeeVacation.VacationTypeCode _
            And t.Paid = False).FirstOrDefault

        Dim paid As Boolean = False
        If vacationType IsNot Nothing Then
            paid = vacationType.Paid
        End If


        ' Validate that the vacation start date is not older than the current opened 
        ' payroll month start date (i.e. the vacation is not in a posted payroll month)
        If EmployeeVacation.StartDate < currentPayrollMonth.StartDate Then
            Throw New DeleteVacationStartDateException
        End If

        ' Validate that the vacation fake payroll month is not posted (i.e. the vacation is not in a posted fake payroll month)
        Dim fakePr As PayrollMonth = GetST().GetFakePayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.StartDate)
        If fakePr IsNot Nothing Then
            If fakePr.Posted Then
                Throw New DeleteVacationPostedPayrollMonthException
            End If
        End If

        ' Validate that the vacation is not posted
        If EmployeeVacation.Posted Then
            Throw New DeleteVacationPostedException
        End If

        Dim EmployeeVacations = GetEmployeeVacations(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber)


        ' The stored row is matched by flag and start date only. When none is found, the approval
        ' test and the attendance updates are both skipped.
        Dim employeeVacationRow = EmployeeVacations.Where(Function(v) v.AdjustmentFlag = EmployeeVacation.AdjustmentFlag _
                                                                 And v.StartDate = EmployeeVacation.StartDate).FirstOrDefault

        If employeeVacationRow IsNot Nothing Then
            'VALIDATE FOR THIS EMPLOYEE HE IS NOT APPROVED FOR ANY DATE OF THE VACATION BETWEEN START AND END
            If EmployeeVacation.Credit And EmployeeVacation.AdjustmentFlag <> "A" Then
                If EmployeeVacation.EndDate.HasValue Then
                    ' Any approved day in the range blocks the delete of a credit entry that is
                    ' not an adjustment.
                    Dim isApproved = GetTK().AttendancePeriodIsApproved(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.StartDate, EmployeeVacation.EndDate)

                    If isApproved Then
                        Throw New DeleteVacationsInApprovedOrPostedDatesException
                    End If
                End If
            End If

            ' Each day of the range is passed to UpdateAttendanceSheet with no vacation type and
            ' no approver. This marks the row approved and posted and clears its hours, without
            ' saving; the changes reach the database with the caller's next save.
            If EmployeeVacation.EndDate IsNot Nothing Then
                Dim diffDays As Integer = DateDiff(DateInterval.Day, EmployeeVacation.StartDate.Date, EmployeeVacation.EndDate.Value)
                For i = 0 To diffDays
                    UpdateAttendanceSheet(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, DateAdd(DateInterval.Day, i, EmployeeVacation.StartDate), Nothing, version, False)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds entitlement rows for a status change to GradeCode. Stored entitlements of
    ''' non-auto-credit types are copied as they are. Each auto-credit type gets the days
    ''' GetEmployeeExpectedVacationEntitlement gives for the new grade as of the current payroll
    ''' month's first date, and fixed entitlements keep their stored days. The employee must exist.
    ''' </summary>
    Public Function GetEmployeeVacationsEntitlmentViewForStatusChange(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, GradeCode As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.VacationEntitlement) Implements IHR.GetEmployeeVacationsEntitlmentViewForStatusChange
        Dim _VacationTypes = GetST().GetVacationTypes(ClusterCode, PropertyCode).Where(Function(v) v.AutoCredit)
        Dim _PayrollMonth As PayrollMonth = GetST().GetCurrentPayrollMonth(ClusterCode, PropertyCode)

        Dim _Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        Dim _Out As New List(Of Entities.Extensions.Views.HR.EmployeeProfile.VacationEntitlement)
        ' Stored auto-credit entitlements are not copied here; they come back through the
        ' expected-value loop below.
        For Each _Emp In (From l In _Employee.EmployeeVacationEntitlements Where Not (l.VacationType.AutoCredit)).ToList
            Dim _EmployeeVacationEntitlement = New EmployeeProfile.VacationEntitlement
            _EmployeeVacationEntitlement.ClusterCode = ClusterCode
            _EmployeeVacationEntitlement.PropertyCode = PropertyCode
            _EmployeeVacationEntitlement.EmployeeNumber = EmployeeNumber
            _EmployeeVacationEntitlement.EntitlementDays = _Emp.EntitlementDays
            _EmployeeVacationEntitlement.Fixed = _Emp.Fixed
            _EmployeeVacationEntitlement.VacationTypeCode = _Emp.VacationTypeCode
            _EmployeeVacationEntitlement.VacationTypeName = _Emp.VacationType.VacationTypeName
            _EmployeeVacationEntitlement.VacationTypeNameAlternate = _Emp.VacationType.VacationTypeNameAlternate

            _Out.Add(_EmployeeVacationEntitlement)


        Next


        For Each _VacationType In _VacationTypes
            ' A type already in the output is skipped, so each type appears at most once.
            If _Out.Any(Function(O) O.VacationTypeCode = _VacationType.VacationTypeCode) Then
                Continue For
            End If
            Dim _ExpectedValue = GetEmployeeExpectedVacationEntitlement(_Employee.ClusterCode, _Employee.PropertyCode, _Employee.EmployeeNumber, _VacationType.VacationTypeCode, _Employee.EmployeeTypeCode, GradeCode, _Employee.StartDate, _Employee.LevelStartDate, _Employee.CorporateStartDate, _PayrollMonth.FirstDate)
            ' A result of 0 days produces no row, and rows built here are never marked fixed.
            If _ExpectedValue <> 0 Then
                Dim _EmployeeVacationEntitlement = New EmployeeProfile.VacationEntitlement
                _EmployeeVacationEntitlement.ClusterCode = ClusterCode
                _EmployeeVacationEntitlement.PropertyCode = PropertyCode
                _EmployeeVacationEntitlement.EmployeeNumber = EmployeeNumber
                _EmployeeVacationEntitlement.EntitlementDays = _ExpectedValue
                _EmployeeVacationEntitlement.Fixed = False
                _EmployeeVacationEntitlement.VacationTypeCode = _VacationType.VacationTypeCode
                _EmployeeVacationEntitlement.VacationTypeName = _VacationType.VacationTypeName
                _EmployeeVacationEntitlement.VacationTypeNameAlternate = _VacationType.VacationTypeNameAlternate
                _Out.Add(_EmployeeVacationEntitlement)
            End If
        Next
        Return _Out
    End Function

    ''' <summary>
    ''' Brings the employee's entitlement collection in line with the rules. Entitlements of
    ''' non-auto-credit types are removed. New auto-credit entitlements are added only when
    ''' positive. Existing non-fixed ones are overwritten, even with 0, and fixed ones stay
    ''' untouched.
    ''' </summary>
    Public Sub CalculateEmployeeVacationEntitlements(Employee As Employee, PayrollMonth As PayrollMonth, Commit As Boolean) Implements IHR.CalculateEmployeeVacationEntitlements
        Dim _VacationTypes = GetST().GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).Where(Function(v) v.AutoCredit)
        Dim _Property = GetST().GetProperty(Employee.ClusterCode, Employee.PropertyCode)
        Dim _EmployeeType = GetST().GetEmployeeType(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeTypeCode)
        Dim _EmployeeVacationEntitlementRemove As New List(Of EmployeeVacationEntitlement)
        ' Removal happens in a second loop, because a collection cannot change while For Each is
        ' enumerating it.
        For Each _EmployeeVacationEntitlement In Employee.EmployeeVacationEntitlements
            If Not _EmployeeVacationEntitlement.VacationType.AutoCredit Then
                _EmployeeVacationEntitlementRemove.Add(_EmployeeVacationEntitlement)
                Continue For
            End If
        Next
        For Each _EmployeeVacationEntitlement In _EmployeeVacationEntitlementRemove
            Employee.EmployeeVacationEntitlements.Remove(_EmployeeVacationEntitlement)
        Next
        For Each _VacationType In _VacationTypes
            ' Service is measured at the month's first day, or at the start of a hire later in the month.
            Dim _ExpectedValue = GetEmployeeExpectedVacationEntitlement(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, _VacationType.VacationTypeCode, Employee.EmployeeTypeCode, Employee.GradeCode, Employee.StartDate, Employee.LevelStartDate, Employee.CorporateStartDate, If(Employee.StartDate > PayrollMonth.FirstDate, Employee.StartDate, PayrollMonth.FirstDate))
            ' The loaded collection now holds only auto-credit entitlements, so at most one match
            ' per type is expected.
            Dim _CurrentEmployeeVacationEntitlement = Employee.EmployeeVacationEntitlements.Where(Function(V) V.VacationTypeCode = _VacationType.VacationTypeCode).FirstOrDefault
            If _CurrentEmployeeVacationEntitlement Is Nothing Then
                _CurrentEmployeeVacationEntitlement = New EmployeeVacationEntitlement
                _CurrentEmployeeVacationEntitlement.ClusterCode = Employee.ClusterCode
                _CurrentEmployeeVacationEntitlement.PropertyCode = Employee.PropertyCode
                _CurrentEmployeeVacationEntitlement.EmployeeNumber = Employee.EmployeeNumber
                _CurrentEmployeeVacationEntitlement.VacationTypeCode = _VacationType.VacationTypeCode
                _CurrentEmployeeVacationEntitlement.EntitlementDays = _ExpectedValue
                _CurrentEmployeeVacationEntitlement.Fixed = False
                ' A new entitlement of 0 or less is not added to the collection.
                If _ExpectedValue > 0 Then
                    Employee.EmployeeVacationEntitlements.Add(_CurrentEmployeeVacationEntitlement)
                End If

            Else
                If _CurrentEmployeeVacationEntitlement.Fixed Then
                    Continue For
                End If
                ' An existing non-fixed entitlement takes the new value even when it is 0.
                _CurrentEmployeeVacationEntitlement.EntitlementDays = _ExpectedValue
            End If
        Next
        ' Saving is left to SaveChanges with the caller's Commit flag.
        SaveChanges(Commit)

    End Sub

    ''' <summary>
    ''' Payment duration codes "D" and "H" get 0. Otherwise a stored fixed entitlement wins over the
    ''' rules, and when there is none the rule tables decide.
    ''' </summary>
    Private Function GetEmployeeExpectedVacationEntitlement(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, EmployeeTypeCode As String, EmployeeGradeCode As String, EmployeeStartDate As Date, LevelStartDate As Date?, EmployeeCorporateStartDate As Date, ServiceYearsCalculationDate As Date) As Decimal
        Dim _EmployeeType = GetST().GetEmployeeType(ClusterCode, PropertyCode, EmployeeTypeCode)
        If _EmployeeType.PaymentDurationCode = "D" Or _EmployeeType.PaymentDurationCode = "H" Then
            Return 0
        End If

        Dim _EmployeeVacationEntitlement = GetEmployeeVacationEntitlement(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode)
        If Not _EmployeeVacationEntitlement Is Nothing Then
            If _EmployeeVacationEntitlement.Fixed Then
                Return _EmployeeVacationEntitlement.EntitlementDays
            End If
        End If
        Return GetEmployeeVacationEntitlementByRules(ClusterCode, PropertyCode, VacationTypeCode, EmployeeTypeCode, EmployeeStartDate, EmployeeCorporateStartDate, EmployeeGradeCode, LevelStartDate, ServiceYearsCalculationDate)
    End Function

    ''' <summary>
    ''' The years of service in the current level decide both the base entitlement and the extra.
    ''' Each takes the row with the highest ServiceYears not above that value, among rows whose
    ''' employee type, grade and level are blank or equal to the employee's, and the two are added.
    ''' Example: base rows at 0 and 5 years give 21 and 30 days, an extra row at 5 years gives 2
    ''' days, and 6.2 years in the level gives 32.
    ''' </summary>
    Private Function GetEmployeeVacationEntitlementByRules(ClusterCode As String, PropertyCode As String, VacationTypeCode As String, EmployeeTypeCode As String, EmployeeStartDate As Date, EmployeeCorporateStartDate As Date, EmployeeGradeCode As String, LevelStartDate As Date?, ServiceYearsCalculationDate As Date) As Decimal
        Dim pEmployeeTypeCode As String = EmployeeTypeCode
        Dim pEmployeeGradeCode As String = EmployeeGradeCode
        Dim _ST As Interfaces.ST.IST = GetST()
        Dim _VacationType As VacationType = _ST.GetVacationType(ClusterCode, PropertyCode, VacationTypeCode)
        Dim _VacationEntitlements As List(Of VacationEntitlement) = (From VE In _VacationType.VacationEntitlements Order By VE.ServiceYears).ToList
        Dim _VacationEntitlementsExtras As List(Of VacationEntitlementsExtra) = (From VE In _VacationType.VacationEntitlementsExtras Order By VE.ServiceYears).ToList
        Dim pEmployeeServiceYears = GetEmployeeServiceYears(EmployeeStartDate, ServiceYearsCalculationDate)
        Dim pEmployeeCorporateServiceYears = GetEmployeeServiceYears(EmployeeCorporateStartDate, ServiceYearsCalculationDate)
        ' With no grade, the level code stays empty, so only rows with a blank level code match on
        ' level.
        Dim pEmployeeLevelCode As String = ""
        If Not (String.IsNullOrEmpty(pEmployeeGradeCode)) Then
            pEmployeeLevelCode = _ST.GetGrade(ClusterCode, PropertyCode, pEmployeeGradeCode).LevelCode
        End If
        ' Years in the level run from LevelStartDate, or from the employee start when it is not
        ' set, to the calculation date.
        Dim pEmployeeServiceYearsInCurrentLevel As Decimal = CDec(CalculateEmployeeServiceYearsInCurrentLevel(ClusterCode, PropertyCode, EmployeeStartDate, pEmployeeGradeCode, LevelStartDate, ServiceYearsCalculationDate))
        Dim EmployeeYearsEntitlements As Decimal = 0
        Dim _VacationEntitlement = (From VE In _VacationEntitlements Where VE.ServiceYears <= pEmployeeServiceYearsInCurrentLevel AndAlso
                                    (String.IsNullOrEmpty(VE.EmployeeTypeCode) OrElse VE.EmployeeTypeCode = pEmployeeTypeCode) AndAlso
                                    (String.IsNullOrEmpty(VE.GradeCode) OrElse VE.GradeCode = pEmployeeGradeCode) AndAlso
                                    (String.IsNullOrEmpty(VE.LevelCode) OrElse VE.LevelCode = pEmployeeLevelCode)
                                    Order By VE.ServiceYears Descending).FirstOrDefault
        If Not _VacationEntitlement Is Nothing Then
            EmployeeYearsEntitlements = _VacationEntitlement.EntitlementDays
        End If
        Dim _VacationEntitlementsExtra = (From VE In _VacationEntitlementsExtras Where VE.ServiceYears <= pEmployeeServiceYearsInCurrentLevel AndAlso
                                    (String.IsNullOrEmpty(VE.EmployeeTypeCode) OrElse VE.EmployeeTypeCode = pEmployeeTypeCode) AndAlso
                                    (String.IsNullOrEmpty(VE.GradeCode) OrElse VE.GradeCode = pEmployeeGradeCode) AndAlso
                                    (String.IsNullOrEmpty(VE.LevelCode) OrElse VE.LevelCode = pEmployeeLevelCode)
                                    Order By VE.ServiceYears Descending).FirstOrDefault
        If Not _VacationEntitlementsExtra Is Nothing Then
            EmployeeYearsEntitlements = EmployeeYearsEntitlements + _VacationEntitlementsExtra.EntitlementDays
        End If

        Return EmployeeYearsEntitlements
    End Function

    ''' <summary>
    ''' Measures service in the current level as days divided by 365: 730 days give 2, and 1826 days
    ''' give about 5.003. A grade code that is given must exist, because its level is read without
    ''' checks.
    ''' </summary>
    Private Function CalculateEmployeeServiceYearsInCurrentLevel(pmClusterCode As String, pmPropertyCode As String, pmEmployeeStartDate As Date, pmEmployeeGradeCode As String, pmLevelStartDate As Date?, UpTo As Date)
        Dim _EmployeeLevelCode As String = ""
        If Not String.IsNullOrEmpty(pmEmployeeGradeCode) Then
            _EmployeeLevelCode = GetST().GetGrade(pmClusterCode, pmPropertyCode, pmEmployeeGradeCode).LevelCode
        End If
        If Not pmLevelStartDate.HasValue Then
            pmLevelStartDate = pmEmployeeStartDate
        End If
        Dim _EmployeeCorporateServiceYears As Decimal = DateDiff(DateInterval.Day, CType(pmLevelStartDate, Date), UpTo) / 365.0
        Return _EmployeeCorporateServiceYears

    End Function

        ''' <summary>
        ''' Reads the property's setups, the previous payroll month and the year's first payroll
        ''' month, then returns the monthly credit from GetEmployeeMonthlyAutoCreditByPayMonth
        ''' without storing it. The first month's key is "01/" plus the four characters of PayMonth
        ''' starting at position 3, which is the year in a month, slash, year pay month.
        ''' </summary>
        Public Function GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal PayrollMonth As PayrollMonth) As Decimal Implements IHR.GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth

            Dim MainSetup As MainSetup = GetST().GetMainSetup(ClusterCode, PropertyCode)
            Dim HRSetup As HRSetup = GetST().GetHRSetup(ClusterCode, PropertyCode)
            Dim PayrollSetup As PayrollSetup = GetST().GetPayrollSetup(ClusterCode, PropertyCode)
            Dim PreviousPayrollMonth As PayrollMonth = GetST().GetPreviousPayrollMonthByFirstDate((ClusterCode), (PropertyCode), (PayrollMonth.FirstDate))
            Dim YearEndPayrollMonth As PayrollMonth = GetST().GetPayrollMonth(ClusterCode, PropertyCode, "01/" + PayrollMonth.PayMonth.Substring(3, 4))

            Dim MonthlyAutoCredit As Decimal = GetEmployeeMonthlyAutoCreditByPayMonth((ClusterCode), (PropertyCode), (EmployeeNumber), (VacationTypeCode), (PayrollMonth), (MainSetup.MonthDaysModeCode), (MainSetup.AccruedVacationOnOffDaysPaid), (HRSetup.ServiceYearsByCorporateStartDate), (PayrollSetup.AllowFutureTerminationCalculation), PreviousPayrollMonth, YearEndPayrollMonth)
            Return MonthlyAutoCredit
        End Function

        ''' <summary>
        ''' Returns the stored monthly auto credit: the "C" entry for the pay month and type,
        ''' rounded to 2 places with midpoints away from zero, so 1.745 gives 1.75. With no entry it
        ''' returns 0, and two such entries make SingleOrDefault throw.
        ''' </summary>
        Public Function GetEmployeeActualMonthlyAutoCreditByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String, ByVal VacationTypeCode As String) As Decimal Implements IHR.GetEmployeeActualMonthlyAutoCreditByPayrollMonth

            Dim EmployeeVacations As IQueryable(Of EmployeeVacation)

            EmployeeVacations = New Persistence.DBContext.EmployeeVacationPrst(DataContext).GetAll

            EmployeeVacations = (From V In EmployeeVacations
                                Where V.ClusterCode = ClusterCode AndAlso
                                V.PropertyCode = PropertyCode AndAlso
                                V.EmployeeNumber = EmployeeNumber AndAlso
                                V.PayMonth = PayMonth AndAlso
                                V.AdjustmentFlag = "C" AndAlso
                                V.VacationTypeCode = VacationTypeCode)

            Dim EmployeeVacation As EmployeeVacation = EmployeeVacations.SingleOrDefault()
            If EmployeeVacation IsNot Nothing Then
                Return Math.Round(EmployeeVacation.VacationDays, 2, MidpointRounding.AwayFromZero)
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Recomputes the employee's monthly auto credits for one payroll month. The month's
        ''' existing credits are removed first. Then each monthly-auto-credit type with a non-zero
        ''' credit gets one system-added "C" credit entry, dated the payroll month's EndDate and
        ''' with PayMonth set, so a rerun replaces entries instead of adding to them.
        ''' </summary>
        Public Sub CalculateEmployeeMonthlyAutoCreditByPayMonth(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal Commit As Boolean) Implements IHR.CalculateEmployeeMonthlyAutoCreditByPayMonth



            'Delete Employee Monthly Auto credit directly linked to the current payrollmonth.
            DeleteEmployeeMonthlyAutoCreditByPayrollMonth(Employee, PayrollMonth, False)

            Dim ST As Raldano.Daltedex.Interfaces.ST.IST = GetST()
            Dim MaxCreditVacationTypes = (From v As VacationType In ST.GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode) Where v.MonthlyAutoCredit = True)
            Dim VacationType As VacationType
            Dim AutoCr As Decimal
            Dim Property1 As [Property] = ST.GetProperty(Employee.ClusterCode, Employee.PropertyCode)
            Dim PreviousPayrollMonth = ST.GetPreviousPayrollMonthByFirstDate(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.FirstDate)
            ' Here the key of the year's first month uses FirstDate's year.
            Dim YearEndPayrollMonth = ST.GetPayrollMonth(Employee.ClusterCode, Employee.PropertyCode, "01/" + PayrollMonth.FirstDate.Year.ToString)
            Dim MainSetup = ST.GetMainSetup(Employee.ClusterCode, Employee.PropertyCode)
            Dim EmployeeVacation As New EmployeeVacation

            For Each VacationType In MaxCreditVacationTypes
                ' The mode comes from MainSetup; the other flags come from the setups attached to
                ' Property1.
                AutoCr = GetEmployeeMonthlyAutoCreditByPayMonth(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, VacationType.VacationTypeCode, PayrollMonth, MainSetup.MonthDaysModeCode, Property1.MainSetup.AccruedVacationOnOffDaysPaid, Property1.HRSetup.ServiceYearsByCorporateStartDate, Property1.PayrollSetup.AllowFutureTerminationCalculation, PreviousPayrollMonth, YearEndPayrollMonth)
                EmployeeVacation = New EmployeeVacation
                ' A zero credit stores no entry.
                If AutoCr <> 0 Then
                    EmployeeVacation.ClusterCode = Employee.ClusterCode
                    EmployeeVacation.PropertyCode = Employee.PropertyCode
                    EmployeeVacation.EmployeeNumber = Employee.EmployeeNumber
                    EmployeeVacation.VacationTypeCode = VacationType.VacationTypeCode
                    EmployeeVacation.AdjustmentFlag = "C"
                    EmployeeVacation.StartDate = PayrollMonth.EndDate
                    EmployeeVacation.VacationDays = AutoCr
                    EmployeeVacation.VacationDescription = New AnonymousTypes.SystemLexicon("MonthlyAutoCredit").LexiconValue
                    EmployeeVacation.Credit = True
                    EmployeeVacation.AddedBySystem = True
                    EmployeeVacation.AddedByTK = False
                    ' PayMonth is what DeleteEmployeeMonthlyAutoCreditByPayrollMonth matches on,
                    ' so the entry is found and replaced on the next run.
                    EmployeeVacation.PayMonth = PayrollMonth.PayMonth
                    ' Each entry is inserted without saving; SaveChanges(Commit) below writes
                    ' them.
                    InsertEmployeeVacation(EmployeeVacation, False)
                End If
            Next

            SaveChanges(Commit)

        End Sub

    ''' <summary>
    ''' Removes the month's stored auto credits before they are recomputed, taking each entity out
    ''' of the context's EmployeeVacation set without saving unless Commit is set.
    ''' </summary>
    Private Sub DeleteEmployeeMonthlyAutoCreditByPayrollMonth(Employee As Employee, PayrollMonth As PayrollMonth, Commit As Boolean)

        For Each VacationType As VacationType In GetST().GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).
            Where(Function(v) v.MonthlyAutoCredit = True)

            ' The stored credit is matched by its pay month, the one the insert stores (the employee
            ' given may come from another call, his vacations not loaded). At most one record per
            ' auto-credit type is removed.
            Dim EmployeeVacation As EmployeeVacation =
                GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).Where(Function(ev) ev.PayMonth = PayrollMonth.PayMonth AndAlso ev.VacationTypeCode = VacationType.VacationTypeCode).FirstOrDefault

            If EmployeeVacation IsNot Nothing Then
                DataContext.Set(Of EmployeeVacation)().Remove(EmployeeVacation)
            End If
        Next
        SaveChanges(Commit)
    End Sub

        ''' <summary>
        ''' Works out the credit of one monthly-auto-credit type for a pay month. Types without
        ''' MonthlyAutoCredit, and employees with payment duration "D" or "H", get 0. An employee
        ''' hired in a closed month gets the credits of each retroactive month plus this one;
        ''' otherwise it is this month's credit alone. When future termination calculation is
        ''' allowed and applies, the credits up to the termination calculation date are added.
        ''' </summary>
        Public Function GetEmployeeMonthlyAutoCreditByPayMonth(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, PayMonth As PayrollMonth, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, ServiceYearsByCorporateStartDate As Boolean, AllowFutureTerminationCalculation As Boolean, PrevPayMonth As PayrollMonth, JanuaryPayMonth As PayrollMonth) As Decimal Implements IHR.GetEmployeeMonthlyAutoCreditByPayMonth
            Dim mainSetup As MainSetup = GetST().GetMainSetup(ClusterCode, PropertyCode)
            Dim vacType As VacationType = GetST().GetVacationType(ClusterCode, PropertyCode, VacationTypeCode)

            If Not vacType.MonthlyAutoCredit Then
                Return Decimal.Zero
            End If

            ' The employee must exist, and so must its EmployeeType, because both are read without
            ' checks.
            Dim emp As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            If emp.EmployeeType.PaymentDurationCode = "D" OrElse emp.EmployeeType.PaymentDurationCode = "H" Then
                Return Decimal.Zero
            End If

            Dim credit As Decimal = 0
            If EmployeeHiredInClosedMonth(emp, PayMonth) Then
                Dim retroMonths As List(Of PayrollMonth) = GetEmployeeHiredInClosedMonthRetroactivePayrollMonths(emp)
                ' Contains uses Equals on the payroll month objects; a month already in the list
                ' is not added twice.
                If Not retroMonths.Contains(PayMonth) Then
                    retroMonths.Add(PayMonth)
                End If
                For Each retroMonth As PayrollMonth In retroMonths
                    credit += GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(emp, vacType, retroMonth, MonthDaysModeCode, CType(mainSetup.PayrollCalculationModeID, PayrollCalculationModes), AccruedVacationOnOffDaysPaid, JanuaryPayMonth)
                Next
            Else
                credit = GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(emp, vacType, PayMonth, MonthDaysModeCode, CType(mainSetup.PayrollCalculationModeID, PayrollCalculationModes), AccruedVacationOnOffDaysPaid, JanuaryPayMonth)
            End If

            Dim hasFutureTermination As Boolean = False
            ' The employee's future termination is taken into account only when the setup flag
            ' allows it.
            hasFutureTermination = AllowFutureTerminationCalculation AndAlso EmployeeHasFutureTerminationCalculation(emp, PayMonth)
            If hasFutureTermination Then
                Dim movementDate As Date = emp.LastCareerTermination.MovementDate
                Dim extraCredit As Decimal = 0
                If Not vacType.PartialCredit Then
                    ' Extra months are the calendar months from the pay month to the termination
                    ' calculation date, across years, e.g. termination calculation date in June and
                    ' pay month in March gives 3 more monthly credits; the same month gives 0.
                    Dim remainingMonths As Integer = CInt(DateDiff(DateInterval.Month, PayMonth.FirstDate, emp.LastCareerTermination.TerminationCalculationDate.Value))
                    ' Example: a credit of 2.5 per month and 3 remaining months add 7.5.
                    extraCredit = GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(emp, vacType, PayMonth, MonthDaysModeCode, CType(mainSetup.PayrollCalculationModeID, PayrollCalculationModes), AccruedVacationOnOffDaysPaid, JanuaryPayMonth) * remainingMonths
                Else
                    ' With partial credit, the extra days from
                    ' GetFutureTerminationEmployeeExtraDays are priced at a twelfth of the
                    ' entitlement over the month's payroll days, less off days in mode "4". This
                    ' always uses the WorkingDays calculation mode with 2 decimals.
                    Dim payrollDays As Integer = CInt(PayMonth.MonthPayrollDays)
                    If MonthDaysModeCode = "4" Then
                        payrollDays -= emp.OffDaysPerMonth.Value
                    End If
                    Dim entitlement As Integer = 0
                    entitlement = CInt(GetEmployeeExpectedVacationEntitlement(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, emp.EmployeeTypeCode, emp.GradeCode, emp.StartDate, emp.LevelStartDate, emp.CorporateStartDate.Value, PayMonth.FirstDate))
                    Dim extraDays As Decimal = CDec(GetFutureTerminationEmployeeExtraDays(emp, PayMonth, MonthDaysModeCode))
                    extraCredit = GetST().GetCalculatedAmount(PayrollCalculationModes.WorkingDays, extraDays, CDec(entitlement / 12), PayMonth.MonthCalendarDays, CDec(payrollDays), True, 2)
                End If
                credit += extraCredit
            End If

            Return credit
        End Function

        ''' <summary>
        ''' Works out one month's credit. Without PartialCredit, it is a twelfth of the entitlement
        ''' rounded to 2 places, so 30 days give 2.5 and 25 give 2.08. With PartialCredit, the
        ''' month's counted days, less the days of vacations that affect benefits, are priced by
        ''' GetCalculatedAmount at a twelfth of the entitlement per full month.
        ''' </summary>
        Private Function GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(Employee As Employee, VacationType As VacationType, PayMonth As PayrollMonth, MonthDaysModeCode As String, PayrollCalculationMode As PayrollCalculationModes, AccruedVacationOnOffDaysPaid As Boolean, JanuaryPayMonth As PayrollMonth) As Decimal
            Dim vacType As Raldano.Daltedex.Entities.VacationType = VacationType

            If Not vacType.MonthlyAutoCredit Then
                Return Decimal.Zero
            End If

            If Employee.EmployeeType.PaymentDurationCode = "D" OrElse Employee.EmployeeType.PaymentDurationCode = "H" Then
                Return Decimal.Zero
            End If

            Dim entitlement As Integer = 0
            ' CInt rounds the entitlement to a whole number with halves going to even, so 22.5
            ' becomes 22. CorporateStartDate must have a value here.
            entitlement = CInt(GetEmployeeExpectedVacationEntitlement(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, VacationType.VacationTypeCode, Employee.EmployeeTypeCode, Employee.GradeCode, Employee.StartDate, Employee.LevelStartDate, Employee.CorporateStartDate.Value, PayMonth.FirstDate))

            Dim credit As Decimal = 0
            If Not vacType.PartialCredit Then
                ' Math.Round without a mode also rounds halves to even.
                credit = CDec(Math.Round(entitlement / 12, 2))
            Else
                Dim totalDays As Decimal = GetEmployeeTotalDaysByPayrollMonth(Employee, PayMonth, PayMonth.FirstDate, PayMonth.LastDate, False)
                Dim payrollDays As Integer = CInt(PayMonth.MonthPayrollDays)
                Dim benefitDays As Decimal = 0
                Dim creditDays As Decimal = totalDays
                If MonthDaysModeCode = "4" Then
                    payrollDays -= Employee.OffDaysPerMonth.Value
                End If
                ' ExcludeOffDays is passed as the opposite of AccruedVacationOnOffDaysPaid.
                benefitDays = GetEmployeeVacationBenefitDaysCount(Employee, PayMonth, JanuaryPayMonth, MonthDaysModeCode, Not AccruedVacationOnOffDaysPaid)
                ' Benefit days are taken off the counted days. When they exceed the counted days,
                ' mode "4" drops the credit days to 0, while other modes keep the full count.
                If creditDays >= benefitDays Then
                    creditDays -= benefitDays
                ElseIf MonthDaysModeCode = "4" Then
                    creditDays = 0
                End If
                credit = GetST().GetCalculatedAmount(PayrollCalculationMode, creditDays, CDec(entitlement / 12), PayMonth.MonthCalendarDays, CDec(payrollDays), True, 2)
            End If

            Return credit
        End Function

        ''' <summary>
        ''' Counts the days the employee is counted for in the payroll month over a period. In mode
        ''' "4" scheduled off days are left out; otherwise calendar days count. Suspension days
        ''' within the month are subtracted only when requested and only when the total is positive.
        ''' </summary>
        Public Function GetEmployeeTotalDaysByPayrollMonth(Employee As Employee, PayrollMonth As PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?, ExcludeSuspensions As Boolean) As Decimal Implements IHR.GetEmployeeTotalDaysByPayrollMonth
            Dim mainSetup As MainSetup = GetST().GetMainSetup(Employee.ClusterCode, Employee.PropertyCode)
            Dim monthDaysModeCode As String = mainSetup.MonthDaysModeCode
            Dim totalDays As Decimal

            If monthDaysModeCode = "4" Then
                totalDays = GetEmployeeTotalDaysByPayMonthExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            Else
                totalDays = GetEmployeeTotalDaysByPayMonthWithoutExcludeOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            End If

            If totalDays > 0 AndAlso ExcludeSuspensions Then
                ' Suspensions are measured over the whole payroll month, not over the period
                ' passed in.
                totalDays -= CDec(GetEmployeeTotalSuspensionDayswithinPayrollMonth(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonth))
            End If

            Return totalDays
        End Function

        ''' <summary>
        ''' State "C" and state "T" each have their own count; any other state gives 0.
        ''' </summary>
        Public Function GetEmployeeTotalDaysByPayMonthExcludingOffDays(Employee As Employee, PayrollMonth As PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?) As Decimal
            Dim stateCode As String = Employee.EmployeeStateCode
            If stateCode = "C" Then
                Return GetCurrentEmployeeTotalDaysExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            ElseIf stateCode = "T" Then
                Return GetTerminatedEmployeeTotalDaysExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            Else
                Return Decimal.Zero
            End If
        End Function

        ''' <summary>
        ''' Counts the days for state "C", with none when the employee starts after the month. For a
        ''' full-month period, an employee who started by the month's first date gets a flat 30 less
        ''' OffDaysPerMonth whatever the month's length, for example 26 with 4 off days. A start
        ''' within the month counts the days from the start to the last date, less scheduled off
        ''' days. Any other period counts the overlap with the employed part of the month, less its
        ''' off days.
        ''' </summary>
        Public Function GetCurrentEmployeeTotalDaysExcludingOffDays(Employee As Employee, PayrollMonth As PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?) As Decimal
            Dim overlapEnd As Date? = Nothing
            Dim overlapStart As Date? = Nothing

            If Employee.StartDate > PayrollMonth.LastDate Then
                Return Decimal.Zero
            End If

            ' When PeriodEndDate is Nothing, the comparison gives Nothing, which If treats as
            ' False. An open period therefore takes the overlap branch and runs to the month's
            ' LastDate.
            If PeriodStartDate = PayrollMonth.FirstDate AndAlso PeriodEndDate = PayrollMonth.LastDate Then
                If Employee.StartDate <= PayrollMonth.FirstDate Then
                    Return 30 - Employee.OffDaysPerMonth.Value
                ElseIf Employee.StartDate > PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                    Return DateDiff(DateInterval.Day, Employee.StartDate.Date, PayrollMonth.LastDate.Date) + 1 - GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, Employee.StartDate, PayrollMonth.LastDate)
                End If
            Else
                If Employee.StartDate <= PayrollMonth.FirstDate Then
                    GetOverlapInterval(PayrollMonth.FirstDate, PayrollMonth.LastDate, PeriodStartDate, PeriodEndDate, overlapStart, overlapEnd)
                ElseIf Employee.StartDate > PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                    GetOverlapInterval(Employee.StartDate, PayrollMonth.LastDate, PeriodStartDate, PeriodEndDate, overlapStart, overlapEnd)
                End If

                If Not (overlapStart.HasValue AndAlso overlapEnd.HasValue) Then
                    Return Decimal.Zero
                End If

                Dim offDays As Integer = GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, overlapStart.Value, overlapEnd.Value)
                ' Example: an overlap from day 10 to day 20 with 3 off days gives 11 − 3 = 8.
                Return overlapEnd.Value.Subtract(overlapStart.Value).Days + 1 - offDays
            End If

            Return Decimal.Zero
        End Function

        ''' <summary>
        ''' Counts the days for state "T" and throws when the termination date is missing. A
        ''' termination before the month gives 0, and one on or after LastDate is counted as for
        ''' state "C". Otherwise counting runs from the later of FirstDate and the start to the
        ''' termination date, less off days. An employee who starts after the month gets 0.
        ''' </summary>
        Private Function GetTerminatedEmployeeTotalDaysExcludingOffDays(Employee As Employee, PayrollMonth As PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?) As Decimal
            Dim overlapEnd As Date? = Nothing
            Dim overlapStart As Date? = Nothing

            If Not Employee.TerminationDate.HasValue Then
                Throw New Exception("Employee terminated with no termination date.")
            End If

            If Employee.TerminationDate < PayrollMonth.FirstDate Then
                Return Decimal.Zero
            End If

            ' A termination on LastDate itself is also counted as for state "C", which runs to the
            ' month's last date.
            If Employee.TerminationDate >= PayrollMonth.LastDate Then
                Return GetCurrentEmployeeTotalDaysExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            End If

            If PeriodStartDate = PayrollMonth.FirstDate AndAlso PeriodEndDate.HasValue AndAlso PeriodEndDate = PayrollMonth.LastDate Then
                If Employee.TerminationDate >= PayrollMonth.FirstDate AndAlso Employee.TerminationDate < PayrollMonth.LastDate Then
                    If Employee.StartDate < PayrollMonth.FirstDate Then
                        Return DateDiff(DateInterval.Day, PayrollMonth.FirstDate, Employee.TerminationDate.Value.Date) + 1 - GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, PayrollMonth.FirstDate, Employee.TerminationDate.Value)
                    ElseIf Employee.StartDate >= PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                        Return DateDiff(DateInterval.Day, Employee.StartDate, Employee.TerminationDate.Value.Date) + 1 - GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, Employee.StartDate, Employee.TerminationDate.Value)
                    End If
                End If
            Else
                ' For a partial period, the employed span is intersected with the period. A start
                ' later than the termination throws.
                If Employee.TerminationDate.Value >= PayrollMonth.FirstDate AndAlso Employee.TerminationDate.Value <= PayrollMonth.LastDate Then
                    If Employee.StartDate > Employee.TerminationDate Then
                        Throw New Exception("Termination date should be greater than start date.")
                    End If

                    If Employee.StartDate < PayrollMonth.FirstDate Then
                        GetOverlapInterval(PayrollMonth.FirstDate, Employee.TerminationDate.Value, PeriodStartDate, PeriodEndDate, overlapStart, overlapEnd)
                    ElseIf Employee.StartDate >= PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                        GetOverlapInterval(Employee.StartDate, Employee.TerminationDate.Value, PeriodStartDate, PeriodEndDate, overlapStart, overlapEnd)
                    End If

                    If Not (overlapStart.HasValue AndAlso overlapEnd.HasValue) Then
                        Return Decimal.Zero
                    End If

                    Dim offDays As Integer = GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, overlapStart.Value, overlapEnd.Value)
                    Return overlapEnd.Value.Subtract(overlapStart.Value).Days + 1 - offDays
                End If
            End If

            Return Decimal.Zero
        End Function

        ''' <summary>
        ''' State "C" and state "T" each have their own calendar-day count; any other state gives 0.
        ''' </summary>
        Public Function GetEmployeeTotalDaysByPayMonthWithoutExcludeOffDays(Employee As Employee, PayrollMonth As PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?) As Decimal
            Dim stateCode As String = Employee.EmployeeStateCode
            If stateCode = "C" Then
                Return GetCurrentEmployeeTotalDaysWithoutExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            ElseIf stateCode = "T" Then
                Return GetTerminatedEmployeeTotalDaysWithoutExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
            Else
                Return Decimal.Zero
            End If
        End Function

        ''' <summary>
        ''' Counts calendar days for state "C". For a full month, it is MonthCalendarDays when the
        ''' employee started before FirstDate; otherwise it is the days from the start through
        ''' LastDate, so a start on FirstDate covers the whole span. Any other period counts the
        ''' overlap with the employed part of the month.
        ''' </summary>
        Private Function GetCurrentEmployeeTotalDaysWithoutExcludingOffDays(Employee As Employee, PayrollMonth As PayrollMonth, PeriodStartDate As Date, PeriodEndDate As Date?) As Decimal
            Dim overlapEnd As Date? = Nothing
            Dim overlapStart As Date? = Nothing
            Dim totalDays As Decimal = 0

            If Employee.StartDate > PayrollMonth.LastDate Then
                Return Decimal.Zero
            End If

            If PeriodStartDate = PayrollMonth.FirstDate AndAlso PeriodEndDate.HasValue AndAlso PeriodEndDate = PayrollMonth.LastDate Then
                If Employee.StartDate < PayrollMonth.FirstDate Then
                    totalDays = CDec(PayrollMonth.MonthCalendarDays)
                ElseIf Employee.StartDate >= PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                    totalDays = PayrollMonth.LastDate.Subtract(Employee.StartDate).Days + 1
                End If
            Else
                If Employee.StartDate < PayrollMonth.FirstDate Then
                    GetOverlapInterval(PayrollMonth.FirstDate, PayrollMonth.LastDate, PeriodStartDate, PeriodEndDate, overlapStart, overlapEnd)
                ElseIf Employee.StartDate >= PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                    GetOverlapInterval(Employee.StartDate, PayrollMonth.LastDate, PeriodStartDate, PeriodEndDate, overlapStart, overlapEnd)
                End If

                If Not (overlapStart.HasValue AndAlso overlapEnd.HasValue) Then
                    Return Decimal.Zero
                End If

                totalDays = overlapEnd.Value.Subtract(overlapStart.Value).Days + 1
            End If

            Return totalDays
        End Function

    ''' <summary>
    ''' Counts calendar days for state "T". Only a termination strictly after LastDate is counted as
    ''' for state "C". A termination on LastDate falls into the branch below and, for a full-month
    ''' period, counts from FirstDate through the termination date.
    ''' </summary>
    Private Function GetTerminatedEmployeeTotalDaysWithoutExcludingOffDays(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal PeriodStartDate As Date, ByVal PeriodEndDate As Date?) As Decimal
        'employee terminated during the month
        Dim LocalOverlapIntervalStartDate As Date?
        Dim LocalOverLapIntervalEndDate As Date?
        Dim TotalDays As Decimal

        If Employee.TerminationDate Is Nothing Then Throw New Exception("Employee terminated with no termination date.")

        If Employee.TerminationDate < PayrollMonth.FirstDate Then
            GetTerminatedEmployeeTotalDaysWithoutExcludingOffDays = 0
        ElseIf Employee.TerminationDate > PayrollMonth.LastDate Then
            GetTerminatedEmployeeTotalDaysWithoutExcludingOffDays = GetCurrentEmployeeTotalDaysWithoutExcludingOffDays(Employee, PayrollMonth, PeriodStartDate, PeriodEndDate)
        Else
            ' With PeriodEndDate Nothing, this test is False, so the overlap branch handles open
            ' periods.
            If PeriodStartDate = PayrollMonth.FirstDate AndAlso PeriodEndDate = PayrollMonth.LastDate Then
                If Employee.TerminationDate >= PayrollMonth.FirstDate AndAlso Employee.TerminationDate <= PayrollMonth.LastDate Then

                    ' A start later than the termination throws, as in the partial branch.
                    If Employee.StartDate > Employee.TerminationDate Then Throw New Exception("Termination date should be greater than start date.")

                    If Employee.StartDate < PayrollMonth.FirstDate Then
                        Dim tempTS As TimeSpan = Employee.TerminationDate.Value.Subtract(PayrollMonth.FirstDate)
                        TotalDays = tempTS.Days + 1
                    ElseIf Employee.StartDate >= PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                        Dim tempTS As TimeSpan = Employee.TerminationDate.Value.Subtract(Employee.StartDate)
                        TotalDays = tempTS.Days + 1
                    End If
                End If
                Return TotalDays
            Else
                If Employee.TerminationDate >= PayrollMonth.FirstDate AndAlso Employee.TerminationDate <= PayrollMonth.LastDate Then

                    If Employee.StartDate > Employee.TerminationDate Then Throw New Exception("Termination date should be greater than start date.")

                    If Employee.StartDate < PayrollMonth.FirstDate Then
                        ' TerminationDate is passed where a Date is expected; the check above
                        ' guarantees it has a value.
                        GetOverlapInterval(PayrollMonth.FirstDate, Employee.TerminationDate, PeriodStartDate, PeriodEndDate, LocalOverlapIntervalStartDate, LocalOverLapIntervalEndDate)
                    ElseIf Employee.StartDate >= PayrollMonth.FirstDate AndAlso Employee.StartDate <= PayrollMonth.LastDate Then
                        GetOverlapInterval(Employee.StartDate, Employee.TerminationDate, PeriodStartDate, PeriodEndDate, LocalOverlapIntervalStartDate, LocalOverLapIntervalEndDate)
                    End If

                    If Not LocalOverlapIntervalStartDate.HasValue OrElse Not LocalOverLapIntervalEndDate.HasValue Then
                        Return 0
                    Else
                        Dim tempTS As TimeSpan = LocalOverLapIntervalEndDate.Value.Subtract(LocalOverlapIntervalStartDate.Value)
                        TotalDays = tempTS.Days + 1
                    End If
                End If

                Return TotalDays
            End If
        End If
    End Function

    ''' <summary>
    ''' This function used to get Overlap interval of two sets of dates
    ''' </summary>
    ''' <param name="FirstPeriodStartDate">First period start date</param>
    ''' <param name="FirstPeriodEndDate">First period end date</param>
    ''' <param name="SecondPeriodStartDate">Second period start date</param>
    ''' <param name="SecondPeriodEndDate">Second period end date</param>
    ''' <param name="OverlapIntervalStartDate">Calculated overlap interval start date</param>
    ''' <param name="OverLapIntervalEndDate">Calculated overlap interval end date</param>
    Public Sub GetOverlapInterval(ByVal FirstPeriodStartDate As Date, ByVal FirstPeriodEndDate As Date, ByVal SecondPeriodStartDate As Date, ByVal SecondPeriodEndDate As Date?, ByRef OverlapIntervalStartDate As Date?, ByRef OverLapIntervalEndDate As Date?)
        ' Returns the overlap of the first range with a second range whose end may be open, or
        ' Nothing for both bounds when they do not meet. Example: a first range of days 1 to 30
        ' and a second range from day 25 to day 5 of the next month give 25 to 30. A second range
        ' that starts before the first and has no end gives the whole first range.
        If SecondPeriodStartDate < FirstPeriodStartDate Then
            'second period end date should be greater than first period start date
            If SecondPeriodEndDate IsNot Nothing AndAlso SecondPeriodEndDate < FirstPeriodStartDate Then
                OverlapIntervalStartDate = Nothing
                OverLapIntervalEndDate = Nothing
            ElseIf SecondPeriodEndDate Is Nothing OrElse SecondPeriodEndDate > FirstPeriodEndDate Then
                OverlapIntervalStartDate = FirstPeriodStartDate
                OverLapIntervalEndDate = FirstPeriodEndDate
            ElseIf SecondPeriodEndDate <= FirstPeriodEndDate Then
                OverlapIntervalStartDate = FirstPeriodStartDate
                OverLapIntervalEndDate = SecondPeriodEndDate
            End If
        ElseIf SecondPeriodStartDate >= FirstPeriodStartDate AndAlso SecondPeriodStartDate <= FirstPeriodEndDate Then
            If SecondPeriodEndDate Is Nothing OrElse SecondPeriodEndDate > FirstPeriodEndDate Then
                OverlapIntervalStartDate = SecondPeriodStartDate
                OverLapIntervalEndDate = FirstPeriodEndDate
            Else
                OverlapIntervalStartDate = SecondPeriodStartDate
                OverLapIntervalEndDate = SecondPeriodEndDate
            End If
        ElseIf SecondPeriodStartDate > FirstPeriodEndDate Then
            OverlapIntervalStartDate = Nothing
            OverLapIntervalEndDate = Nothing
        End If
    End Sub

        ''' <summary>
        ''' Calculating employees service years based on dates.
        ''' </summary>
        ''' <param name="ServiceYearsStartDate">Service years start date</param>
        ''' <param name="ServiceYearsCalculationDate">Service years calculation date</param>
        ''' <returns>Decimal service years value</returns>
        ''' <remarks>
        ''' Is is just date calculation, no policies are applied
        ''' </remarks>
        Private Function GetEmployeeServiceYears(ServiceYearsStartDate As Date, ServiceYearsCalculationDate As Date) As Decimal

            ' Years are 365 days with no leap-day handling, so 366 days give about 1.003.
            Const DAYS_IN_YEAR = 365.0
            Dim ServiceYearDays As Long = DateDiff(Microsoft.VisualBasic.DateInterval.Day, ServiceYearsStartDate, ServiceYearsCalculationDate)
            Dim ServiceYears As Decimal = ServiceYearDays / DAYS_IN_YEAR

            Return ServiceYears

        End Function

        ''' <summary>
        ''' Calculating employees service years based on dates & policies
        ''' </summary>
        ''' <param name="EmployeeStartDate">Employee start date</param>
        ''' <param name="EmployeeCorporateStartDate"> Employee corporate start date</param>
        ''' <param name="ServiceYearsStartDate">Service years start date</param>
        ''' <param name="ServiceYearsByCorporateStartDate">Service years by corporate start date</param>
        ''' <returns>Decimal service years value</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function GetEmployeeServiceYears(EmployeeStartDate As Date, EmployeeCorporateStartDate As Date, ServiceYearsStartDate As Date, ServiceYearsByCorporateStartDate As Boolean) As Decimal

            ' Measures from ServiceYearsStartDate to the corporate start date when
            ' ServiceYearsByCorporateStartDate is set, and to the employee start date otherwise.
            ' The result is negative when ServiceYearsStartDate is the later date.
            Dim ServiceYearsCalculationDate As Date
            Dim ServiceYears As Decimal

            If ServiceYearsByCorporateStartDate Then
                ServiceYearsCalculationDate = EmployeeCorporateStartDate
            Else
                ServiceYearsCalculationDate = EmployeeStartDate
            End If

            ServiceYears = GetEmployeeServiceYears(ServiceYearsStartDate, ServiceYearsCalculationDate)

            Return ServiceYears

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




            ' When validation is skipped, the entry is inserted as given; the adjustment, balance
            ' and save steps still run.
            If (ApplyValidation) Then

                ' Daltedex's vacation rules return False when they split the vacation at a payroll
                ' cut-off and saved the pieces themselves; nothing is left to insert then.
                If Not ValidateInsertEmployeeVacation(Employee, EmployeeVacation, UserID, PrepaymentVacation, "HumanResources") Then
                    If (Commit) Then DataContext.SaveChanges()
                    Return
                End If

            End If

            'Insert Vacation

            InsertVacation(EmployeeVacation, UserID, False)


            ' This is the payroll month containing the start; its StartDate and EndDate bound the
            ' mode "4" rerun.
            Dim fakePayMonth = GetST().GetFakePayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.StartDate)

            ' Mode "4" adjustment entries are rebuilt after every insert, because they depend on
            ' all regular entries in the period.
            If (GetST().GetProperty(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode).MainSetup.MonthDaysModeCode = "4") Then

                AdjustEmployeeVacationsForWorkingDaysMonthMode(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, Employee, fakePayMonth.StartDate, fakePayMonth.EndDate, New AnonymousTypes.SystemLexicon("MonthDaysAdjustment").LexiconValue)

            End If

            ' The balance is recalculated for this vacation's type only, against the current
            ' payroll month.
            Dim currentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)


            CalculateEmployeeVacationCurrentBalance(Employee, currentPayrollMonth, EmployeeVacation.VacationTypeCode, False)


            If (Commit) Then
                DataContext.SaveChanges()
            End If
        End Sub


        ''' <summary>
        ''' Checks the insert rules. No other loaded entry of the employee may share the start date,
        ''' whatever its type or flag, and a start date must be set. User entries also need an end
        ''' date, a start no earlier than the current payroll month's StartDate or the employee
        ''' start, and, for state "T", a start no later than the termination date.
        ''' ValidateEmployeeVacation gives the final result.
        ''' </summary>
        Private Function ValidateInsertEmployeeVacation(ByRef Employee As Entities.Employee, ByVal EmployeeVacation As EmployeeVacation, ByVal UserID As Integer?, ByVal PrepaymentVacation As Boolean, ByVal ModuleName As String) As Boolean


            Dim currentPayroll = GetCurrentPayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)

            Dim Startdate = currentPayroll.StartDate

            ' The test runs against the employee's loaded EmployeeVacations collection, so the new
            ' entry must not already be in it.
            If Employee.EmployeeVacations.Where(Function(V) V.StartDate = EmployeeVacation.StartDate).Count > 0 Then

                Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeVacation, Date)(Function(T) T.StartDate))

            End If


            ' A Date that was never set equals Date's default value, which is what the comparison
            ' with Nothing tests.
            If (EmployeeVacation.StartDate = Nothing) Then

                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeVacation, DateTime)(Function(T) T.StartDate))
            End If


            ' System-added entries skip the end-date and date-range rules.
            If Not EmployeeVacation.AddedBySystem Then

                If Not EmployeeVacation.EndDate.HasValue Then

                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeVacation, DateTime?)(Function(T) T.EndDate))

                End If


                If EmployeeVacation.StartDate < Startdate Then

                    Throw New VacationStartDateInClosedMonthException

                End If


                If EmployeeVacation.StartDate < Employee.StartDate Then

                    Throw New VacationStartDateLessThanEmployeeStartDateException

                End If

                If Employee.EmployeeStateCode = "T" AndAlso Not Employee.TerminationDate Is Nothing Then

                    If EmployeeVacation.StartDate > Employee.TerminationDate Then

                        Throw New VacationStartDateGreaterThanEmployeeTerminationDateException

                    End If
                End If
            End If

            Return ValidateEmployeeVacation(TransTypeEnum.Insert, EmployeeVacation)

        End Function

        ''' <summary>
        ''' Builds a user entry from plain values: dates truncated to the day, no pay month, and
        ''' flag "A" for an adjustment, else "D" for a credit, else "N". The caller's VacationDays
        ''' is stored as given, and the entry is inserted with validation as a non-prepayment
        ''' vacation.
        ''' </summary>
        Public Sub InsertEmployeeVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal Adjustment As Boolean, ByVal VacationDays As Decimal, ByVal Credit As Boolean, ByVal Description As String, ByVal UserID As Integer, ByVal Commit As Boolean) Implements IHR.InsertEmployeeVacation

            Dim Employee As Employee
            Dim Vacation As New EmployeeVacation

            Vacation.ClusterCode = ClusterCode
            Vacation.PropertyCode = PropertyCode
            Vacation.EmployeeNumber = EmployeeNumber
            Vacation.VacationTypeCode = VacationTypeCode
            Vacation.StartDate = StartDate.Date
            Vacation.EndDate = EndDate.Date
            Vacation.AddedBySystem = False
            Vacation.Posted = False
            Vacation.PayMonth = Nothing
            Vacation.Credit = Credit
            Vacation.VacationDescription = Description

            If Adjustment Then
                Vacation.AdjustmentFlag = "A"
            ElseIf Credit Then
                Vacation.AdjustmentFlag = "D"
            Else
                Vacation.AdjustmentFlag = "N"
            End If

            Vacation.VacationDays = VacationDays

            Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            InsertEmployeeVacation(Employee, Vacation, UserID, False, True, Commit)

        End Sub

        Public Sub DeleteEmployeeVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal StartDate As Date, ByVal AdjustmentFlag As String, ByVal UserID As Integer) Implements IHR.DeleteEmployeeVacation

            ' The entry is looked up by its full key; SingleOrDefault throws if two entries match.
            Dim Vacation As EmployeeVacation = GetEmployeeVacation(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, AdjustmentFlag, StartDate)

            If Vacation IsNot Nothing Then
                ' Deletes with validation and commits immediately.
                DeleteEmployeeVacation(Vacation, UserID, True, True)
            Else
                Throw New EntityNotExistException
            End If

        End Sub



#Region "Month-days mode 4 (working days)"

        ''' <summary>
        ''' In mode "4" a payroll month has 30 less the employee's monthly off days payable days.
        ''' When the employee's regular vacations of one type, in the period, cover all its working
        ''' days, the days they charge are brought to that count by one system-added entry flagged
        ''' "M" on the period's last day: a debit for the missing days, a credit for the days over.
        ''' The period's earlier "M" entries are removed first, so a rerun leaves one per type.
        ''' </summary>
        Private Sub AdjustEmployeeVacationsForWorkingDaysMonthMode(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, Employee As Employee, PeriodStartDate As Date, PeriodEndDate As Date, Description As String)
            ' ToList loads the period's entries once, so they stay available after the removals
            ' below.
            Dim PeriodVacations = GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(V) V.StartDate >= PeriodStartDate AndAlso V.StartDate <= PeriodEndDate).ToList

            ' Only unposted system "M" entries are removed; posted ones stay in place.
            For Each Adjustment In PeriodVacations.Where(Function(V) V.AdjustmentFlag = "M" AndAlso V.AddedBySystem AndAlso Not V.Posted).ToList
                DataContext.EmployeeVacations.Remove(Adjustment)
            Next

            ' A missing OffDaysPerMonth counts as 0, which makes the payable days 30.
            Dim PayableDays As Decimal = 30 - Employee.OffDaysPerMonth.GetValueOrDefault
            ' Example: a 30-day period with 4 scheduled off days has 26 working days.
            Dim WorkingDays As Decimal = DateDiff(DateInterval.Day, PeriodStartDate, PeriodEndDate) + 1 - GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, PeriodStartDate, PeriodEndDate)

            ' Regular debit entries with an end date are grouped by type.
            For Each TypeVacations In PeriodVacations.Where(Function(V) V.AdjustmentFlag = "N" AndAlso Not V.Credit AndAlso V.EndDate.HasValue).GroupBy(Function(V) V.VacationTypeCode)
                Dim TakenDays As Decimal = TypeVacations.Sum(Function(V) Math.Abs(V.VacationDays))
                ' A type whose entries cover fewer days than the working days gets no adjustment.
                If TakenDays < WorkingDays Then Continue For
                ' Example: with 26 payable days, 27 days taken gives 1, inserted as a credit of 1.
                ' A 28-day period with 4 off days has 24 working days, so 24 days taken against 26
                ' payable gives -2, inserted as a debit with VacationDays -2.
                Dim AdjustmentDays As Decimal = TakenDays - PayableDays
                If AdjustmentDays = 0 Then Continue For
                ' The entry is dated the period's last day and is saved later with the caller's
                ' save.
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
            ' An entry with no end date never counts.
            If Not Vacation.EndDate.HasValue Then Return False
            ' Uses the loaded VacationType navigation property, or looks the type up when it is
            ' not loaded.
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
                ' Off days count only when accrued vacations on off days are paid.
                If Not AccruedVacationOnOffDaysPaid Then Return 0
                Return GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, StartDate, EndDate)
            End If
            If MonthDaysModeCode = "4" Then
                ' Example: an entry from day 3 to day 9 with 2 off days has 7 calendar days, 5 in
                ' mode "4", and 2 with OffDaysOnly.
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
            ' Entries are chosen by a start date within the period and must have an end date.
            Dim Vacations = GetEmployeeRegularVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PeriodStartDate, PeriodEndDate).
                            Where(Function(V) V.VacationType.AffectsBenefits AndAlso V.EndDate.HasValue).ToList
            Dim Days As Decimal = 0
            For Each Vacation In Vacations
                ' Each entry is clipped to the period, and one that clips to nothing is skipped.
                Dim StartDate As Date = If(Vacation.StartDate < PeriodStartDate, PeriodStartDate, Vacation.StartDate.Date)
                Dim EndDate As Date = If(Vacation.EndDate.Value > PeriodEndDate, PeriodEndDate, Vacation.EndDate.Value.Date)
                If EndDate < StartDate Then Continue For
                Days += DateDiff(DateInterval.Day, StartDate, EndDate) + 1
                ' Example: a span clipped to day 20 through day 25 with 1 off day gives 6, or 5
                ' when off days are excluded.
                If ExcludeOffDays Then Days -= GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, StartDate, EndDate)
            Next
            Return Days
        End Function

#End Region

    ''' <summary>
    ''' Builds and inserts a mode "4" adjustment entry: system-added, flagged "M", unposted, and
    ''' with no document, posting or workflow link. StartDate and EndDate are used as given; the
    ''' caller passes the period's last day for both.
    ''' </summary>
    Private Sub InsertEmployeeVacationWithMonthDaysAdjustment(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As Date, EndDate As Date, VacationDays As Decimal, VacationDescription As String, Credit As Boolean, Commit As Boolean)
        Dim _EmployeeVacation = New EmployeeVacation With {
            .ClusterCode = ClusterCode,
            .PropertyCode = PropertyCode,
            .EmployeeNumber = EmployeeNumber,
            .VacationTypeCode = VacationTypeCode,
            .StartDate = StartDate,
            .EndDate = EndDate,
            .VacationDays = VacationDays,
            .VacationDescription = VacationDescription,
            .Credit = Credit,
            .DocumentNumber = Nothing,
            .AddedBySystem = True,
            .AddedByTK = False,
            .AdjustmentFlag = "M",
            .Posted = False,
            .TKPostingID = Nothing,
            .WFRequestID = Nothing
        }

        Dim _EmployeeVacationPrst = New Persistence.DBContext.EmployeeVacationPrst(DataContext)
        _EmployeeVacationPrst.Insert(_EmployeeVacation, Commit)
    End Sub

    End Class
End Namespace
