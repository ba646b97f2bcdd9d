' Records employee vacations and keeps each employee's stored vacation balance rows in step with
' them. An inserted vacation is validated and stored. When the property's month-days mode calls
' for it, the vacation is adjusted for working days. Then the balance of every vacation type is
' recomputed and written onto the employee's EmployeeVacationBalances collection. The new-hire
' routines replace a yearly auto credit with one prorated from the hire date and send it through
' the same insert path. Balance reads use the stored rows, and the expected balance projects them
' forward by monthly auto credits, with saving left to the commit flags so callers can batch
' several steps into one save.
Imports System.Data.Entity
Imports System.Linq.Expressions

Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes

Imports ef = Raldano.Daltedex.EntityFramework
Imports prst = Raldano.Daltedex.Persistence.DBContext
Imports st = Raldano.Daltedex.Interfaces.ST
Imports raldano_core = Raldano.Core
Imports ihr = Raldano.Daltedex.Interfaces.HR
Imports extHR = Raldano.Daltedex.Business.HR
Imports extST = Raldano.Daltedex.Business.ST

Namespace Daltedex.Business.HR

    Partial Public Class HR
        Inherits Base.BusinessManagerBase
        Implements ihr.IHR

        ''' <summary>
        ''' Inserts one vacation and refreshes all of the employee's balances in the shared
        ''' DataContext. The save at the end depends only on pmCommit, not on validation, so with
        ''' pmCommit true it also flushes any other pending changes in the context even when the
        ''' vacation was rejected.
        ''' </summary>
        Public Sub InsertEmployeeVacation(ByRef pmEmployeeVacation As Entities.EmployeeVacation, ByVal pmCommit As Boolean) Implements ihr.IHR.InsertEmployeeVacation

            Dim EmployeeVacationPrst As New prst.EmployeeVacationPrst(DataContext)
            Dim Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, ID As Nullable(Of Integer)

            '****************************************************
            'Calculates Employee Vacation Current Balance
            '****************************************************
            ' Find also sees a hire added to this context and not saved yet.
            Employee = DataContext.Set(Of Entities.Employee)().Find(pmEmployeeVacation.ClusterCode, pmEmployeeVacation.PropertyCode, pmEmployeeVacation.EmployeeNumber)

            ' Validation is the only gate: a rejected vacation is neither stored nor adjusted, and
            ' no balances are recomputed for it.
            If (ValidateEmployeeVacation(Constants.TransTypeEnum.Insert, pmEmployeeVacation)) Then

                ' Passes False so the insert is only queued in the DataContext and goes to the
                ' database together with the balance changes below.
                Call InsertVacation(pmEmployeeVacation, ID, False)

                ' The payroll month containing the vacation's start date bounds the working-days
                ' adjustment and is the month the balances are computed for.
                PayrollMonth = GetST.GetFakePayrollMonth(pmEmployeeVacation.ClusterCode, pmEmployeeVacation.PropertyCode, pmEmployeeVacation.StartDate)

                ' Only month-days mode code "4" on the property's main setup triggers the
                ' adjustment; every other code goes straight to the balance recalculation.
                If (GetST.GetProperty(pmEmployeeVacation.ClusterCode, pmEmployeeVacation.PropertyCode).MainSetup.MonthDaysModeCode = "4") Then
                    ' Runs before the recalculation so the recomputed balances take in whatever
                    ' this adjustment changes for the employee within the payroll month's start
                    ' and end dates.
                    AdjustEmployeeVacationsForWorkingDaysMonthMode(pmEmployeeVacation.ClusterCode, pmEmployeeVacation.PropertyCode, pmEmployeeVacation.EmployeeNumber, Employee, PayrollMonth.StartDate, PayrollMonth.EndDate, New SystemLexicon("MonthDaysAdjustment").LexiconValue)
                End If

                'Calculates Employee Vacation Current Balance
                Call CalculateEmployeeVacationCurrentBalances(Employee, PayrollMonth, False)
            End If

            ' With pmCommit False the caller owns the save, which lets loops such as the new-hire
            ' credit insert many vacations and save once.
            If (pmCommit) Then
                DataContext.SaveChanges()
            End If

        End Sub

#Region "Employee Annual Auto Credit Vacation"

        ''' <summary>
        ''' Replaces a new hire's yearly auto credit for each vacation type that is credited
        ''' automatically but not monthly. Each credit goes through the public
        ''' InsertEmployeeVacation above, so it is validated and triggers a full balance
        ''' recalculation per type.
        ''' </summary>
        Private Sub CalculateEmployeeAnnualAutoCreditVacationForNewHire(ByVal Employee As Entities.Employee,
                                                                        ByVal OldStartDate As Date,
                                                                        ByVal CurrentPayrollMonth As Entities.PayrollMonth,
                                                                        ByVal PreviousPayrollMonth As Entities.PayrollMonth,
                                                                        ByVal Commit As Boolean)

            Dim EmployeeVacationEntitlement As Entities.EmployeeVacationEntitlement
            Dim VacationTypes As IQueryable(Of Entities.VacationType)
            Dim EmployeeType As Entities.EmployeeType

            Dim StartDate As Date
            Dim DaysCount As Decimal
            Dim EntitlementDays As Decimal

            Dim EmployeeVacation As Entities.EmployeeVacation

            Dim ID As Nullable(Of Integer)

            ' The employee type decides the payment-duration check below: day-paid ("D") and
            ' hour-paid ("H") types get no annual credit at all.
            EmployeeType = GetST.GetEmployeeType(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeTypeCode)

            '****************************************************
            'Salary Payment Duration Code Is Day Or Hour
            '****************************************************
            If (EmployeeType.PaymentDurationCode = "D" Or EmployeeType.PaymentDurationCode = "H") Then Exit Sub

            StartDate = Employee.StartDate

            DaysCount = 0
            EntitlementDays = 0

            ' Exits only when the hire date is before the current payroll month and no previous
            ' payroll month is given. A hire inside the current month, or any call with a previous
            ' month, carries on.
            If (StartDate < CurrentPayrollMonth.FirstDate And PreviousPayrollMonth Is Nothing) Then Exit Sub

            ' Days elapsed since 1 January of the hire year: a hire on 1 April 2023 gives 31 + 28
            ' + 31 = 90, and a hire on 1 January gives 0.
            DaysCount = DateDiff(DateInterval.Day, New Date(StartDate.Year, 1, 1), StartDate)

            VacationTypes = GetST().GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode)
            ' The filter is composed onto the query returned by GetVacationTypes, keeping yearly
            ' auto-credit types and dropping monthly ones.
            VacationTypes = From x In VacationTypes Where x.AutoCredit AndAlso x.MonthlyAutoCredit = False

            For Each VacationType In VacationTypes

                EmployeeVacationEntitlement = (From x In Employee.EmployeeVacationEntitlements Where x.VacationTypeCode = VacationType.VacationTypeCode).FirstOrDefault

                ' A type with no entitlement row for this employee gets no new credit, and any old
                ' credit record for it is left in place.
                If EmployeeVacationEntitlement Is Nothing Then Continue For

                If (VacationType.PartialCredit) Then
                    ' Prorates by the share of the year left after hire: 30 entitlement days with
                    ' DaysCount 90 gives 30 × (1 − 90/365) ≈ 22.6027, which rounds to 22.60. The
                    ' divisor is fixed at 365, so a 31 December hire in a leap year (DaysCount
                    ' 365) is credited 0.
                    EntitlementDays = Math.Round(EmployeeVacationEntitlement.EntitlementDays * (1 - (DaysCount / 365)), 2, MidpointRounding.AwayFromZero)
                Else
                    ' Without partial credit the full entitlement is credited whatever the hire
                    ' date, rounded to two decimals.
                    EntitlementDays = Math.Round(EmployeeVacationEntitlement.EntitlementDays, 2, MidpointRounding.AwayFromZero)
                End If

                ' Looks for the credit record ("C") stored at the previous start date, so that a
                ' changed hire date does not leave two credits of the same type.
                EmployeeVacation = GetEmployeeVacation(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeVacationEntitlement.VacationTypeCode, "C", OldStartDate)

                If Not EmployeeVacation Is Nothing Then
                    ' The old credit is queued for removal before its replacement is added. Both
                    ' flags are False, so nothing is saved here.
                    DeleteEmployeeVacation(EmployeeVacation, ID, False, False)
                End If

                EmployeeVacation = New Entities.EmployeeVacation

                EmployeeVacation.ClusterCode = Employee.ClusterCode
                EmployeeVacation.PropertyCode = Employee.PropertyCode
                EmployeeVacation.EmployeeNumber = Employee.EmployeeNumber
                EmployeeVacation.VacationTypeCode = EmployeeVacationEntitlement.VacationTypeCode
                EmployeeVacation.AdjustmentFlag = "C"
                ' Dated at the employee's current start date, not at OldStartDate.
                EmployeeVacation.StartDate = Employee.StartDate
                EmployeeVacation.VacationDays = EntitlementDays
                EmployeeVacation.VacationDescription = New SystemLexicon("AutoCredit").LexiconValue
                EmployeeVacation.Credit = True
                EmployeeVacation.AddedBySystem = True
                EmployeeVacation.AddedByTK = False

                ' Commit False: each type runs validation, the insert, the possible working-days
                ' adjustment and a recalculation of every balance type, all left unsaved.
                InsertEmployeeVacation(EmployeeVacation, False)

            Next

            ' A single save after the loop, and only when Commit is true, so the deletions and
            ' inserts for all types are written together.
            SaveChanges(Commit)


        End Sub

        ''' <summary>
        ''' Same proration and replacement as the overload above, but the insert goes through the
        ''' overload that takes the employee object and UserID.
        ''' </summary>
        Private Sub CalculateEmployeeAnnualAutoCreditVacationForNewHire(ByVal Employee As Entities.Employee, _
                                                                        ByVal OldStartDate As Date, _
                                                                        ByVal CurrentPayrollMonth As Entities.PayrollMonth, _
                                                                        ByVal PreviousPayrollMonth As Entities.PayrollMonth, _
                                                                        ByVal UserID As Integer, _
                                                                        ByVal Commit As Boolean)

            Dim EmployeeVacationEntitlement As Entities.EmployeeVacationEntitlement
            Dim VacationTypes As IQueryable(Of Entities.VacationType), EmployeeType As Entities.EmployeeType

            Dim StartDate As Date, DaysCount As Decimal, EntitlementDays As Decimal

            Dim EmployeeVacation As Entities.EmployeeVacation, ID As Nullable(Of Integer)

            EmployeeType = GetST.GetEmployeeType(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeTypeCode)

            '****************************************************
            'Salary Payment Duration Code Is Day Or Hour
            '****************************************************
            If (EmployeeType.PaymentDurationCode = "D" Or EmployeeType.PaymentDurationCode = "H") Then Exit Sub

            StartDate = Employee.StartDate

            DaysCount = 0
            EntitlementDays = 0

            If (StartDate < CurrentPayrollMonth.FirstDate And PreviousPayrollMonth Is Nothing) Then Exit Sub

            DaysCount = DateDiff(DateInterval.Day, New Date(StartDate.Year, 1, 1), StartDate)

            VacationTypes = GetST().GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode)
            VacationTypes = From x In VacationTypes Where x.AutoCredit AndAlso x.MonthlyAutoCredit = False

            For Each VacationType In VacationTypes

                EmployeeVacationEntitlement = (From x In Employee.EmployeeVacationEntitlements Where x.VacationTypeCode = VacationType.VacationTypeCode).FirstOrDefault
                If EmployeeVacationEntitlement Is Nothing Then Continue For

                If (VacationType.PartialCredit) Then
                    ' Same proration formula as the first overload; the two copies must be changed
                    ' together or the two paths will credit different amounts.
                    EntitlementDays = Math.Round(EmployeeVacationEntitlement.EntitlementDays * (1 - (DaysCount / 365)), 2, MidpointRounding.AwayFromZero)
                Else
                    EntitlementDays = Math.Round(EmployeeVacationEntitlement.EntitlementDays, 2, MidpointRounding.AwayFromZero)
                End If

                EmployeeVacation = GetEmployeeVacation(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeVacationEntitlement.VacationTypeCode, "C", OldStartDate)

                If Not EmployeeVacation Is Nothing Then
                    DeleteEmployeeVacation(EmployeeVacation, ID, False, False)
                End If

                EmployeeVacation = New Entities.EmployeeVacation

                EmployeeVacation.ClusterCode = Employee.ClusterCode
                EmployeeVacation.PropertyCode = Employee.PropertyCode
                EmployeeVacation.EmployeeNumber = Employee.EmployeeNumber
                EmployeeVacation.VacationTypeCode = EmployeeVacationEntitlement.VacationTypeCode
                EmployeeVacation.AdjustmentFlag = "C"
                EmployeeVacation.StartDate = Employee.StartDate
                EmployeeVacation.VacationDays = EntitlementDays
                EmployeeVacation.VacationDescription = New SystemLexicon("AutoCredit").LexiconValue
                EmployeeVacation.Credit = True
                EmployeeVacation.AddedBySystem = True
                EmployeeVacation.AddedByTK = False

                ' Unlike the first overload, this passes the already loaded employee and the
                ' UserID, with its remaining flags all False.
                InsertEmployeeVacation(Employee, EmployeeVacation, UserID, False, False, False)

            Next

            SaveChanges(Commit)


        End Sub

#End Region

        ''' <summary>
        ''' Returns the stored balance of one vacation type, not a recalculated one. It yields 0
        ''' when the employee has no row for the type or the row's CurrentBalance is Nothing.
        ''' </summary>
        Public Function GetEmployeeVacationCurrentBalance(ByVal ClusterCode As String,
                                                          ByVal PropertyCode As String,
                                                          ByVal EmployeeNumber As String,
                                                          ByVal VacationTypeCode As String) As Decimal

            ' Declared Object, so the CurrentBalance reads below are late bound and resolved at
            ' run time.
            Dim VacationBalance As Object

            ' Materialises all of the employee's balance rows into a list and takes the first
            ' whose type code matches.
            VacationBalance = GetEmployeeVacationCurrentBalances(ClusterCode, PropertyCode, EmployeeNumber).ToList.Find(Function(x) x.VacationTypeCode = VacationTypeCode)

            If VacationBalance Is Nothing Then
                Return 0
            Else
                If Not VacationBalance.CurrentBalance Is Nothing Then
                    Return VacationBalance.CurrentBalance
                Else
                    Return 0
                End If
            End If

        End Function

        ''' <summary>
        ''' Returns a deferred query over every balance row of the cluster and property. Nothing is
        ''' read until it is enumerated, so callers can narrow it further before it runs.
        ''' </summary>
        Public Function GetEmployeesVacationsCurrentBalances(ByVal ClusterCode As String,
                                                             ByVal PropertyCode As String) As IQueryable(Of Entities.EmployeeVacationBalance)

            Dim EmployeeVacationBalancePrst As New prst.EmployeeVacationBalancePrst(DataContext)
            Dim VacationBalances As IQueryable(Of Entities.EmployeeVacationBalance) = EmployeeVacationBalancePrst.GetAll()
            Dim EmployeesVacationsCurrentBalances As IQueryable(Of Entities.EmployeeVacationBalance)

            EmployeesVacationsCurrentBalances = From VacationBalance In VacationBalances
                                                Where VacationBalance.ClusterCode = ClusterCode AndAlso VacationBalance.PropertyCode = PropertyCode

            Return EmployeesVacationsCurrentBalances

        End Function

        ''' <summary>
        ''' Projects the balance available at a future vacation start: the stored balance plus the
        ''' monthly auto credit of each payroll month from the current one up to, but not including,
        ''' the month that holds VacationStartDate.
        ''' </summary>
        Public Function GetEmployeeCalculatedExpectedVacationBalance(ByVal ClusterCode As String,
                                                                     ByVal PropertyCode As String,
                                                                     ByVal EmployeeNumber As String,
                                                                     ByVal VacationTypeCode As String,
                                                                     ByVal VacationStartDate As Date) As Decimal

            Dim ExpectedVacationBalance As Decimal, CurrentPayrollMonth As Entities.PayrollMonth
            Dim STManager As Interfaces.ST.IST, ExpectedStartDatePayrollMonth As Entities.PayrollMonth

            ExpectedVacationBalance = 0

            STManager = GetST()

            ExpectedVacationBalance = GetEmployeeVacationCurrentBalance(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode)
            CurrentPayrollMonth = STManager.GetCurrentPayrollMonth(ClusterCode, PropertyCode)

            ExpectedStartDatePayrollMonth = STManager.GetFakePayrollMonth(ClusterCode, PropertyCode, VacationStartDate)
            ExpectedVacationBalance = ExpectedVacationBalance

            '***************************************************
            'If Expected Start Date Is Less Than Or Equals Current Payroll Month
            '***************************************************
            If (ExpectedStartDatePayrollMonth.FirstDate <= CurrentPayrollMonth.FirstDate) Then Return ExpectedVacationBalance

            ' For example, with the current month January and a vacation in April, the loop adds
            ' the January, February and March credits. It stops when StartDate reaches April's
            ' first date.
            Dim StartDate As Date = CurrentPayrollMonth.FirstDate
            Dim EndDate As Date = ExpectedStartDatePayrollMonth.FirstDate

            '***************************************************
            'While Start Date Is Less Than Expected Start Payroll Month
            '***************************************************
            While StartDate < EndDate

                ' The credit for the month at hand is added before stepping on, so the current
                ' payroll month itself counts.
                ExpectedVacationBalance += GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, CurrentPayrollMonth)
                ' Steps by asking for the payroll month that contains a date one month after the
                ' current first date. The loop ends only if each step yields a later FirstDate.
                CurrentPayrollMonth = STManager.GetFakePayrollMonth(ClusterCode, PropertyCode, StartDate.AddMonths(1))
                StartDate = CurrentPayrollMonth.FirstDate

            End While

            Return ExpectedVacationBalance

        End Function

#Region "Employee Calculate Vacation Balance"

        ''' <summary>
        ''' Recomputes one vacation type's balance for the payroll month and writes it onto the
        ''' employee's balance row, creating the row when none exists for that type.
        ''' </summary>
        Public Sub CalculateEmployeeVacationCurrentBalance(ByVal pmEmployee As Entities.Employee, _
                                                           ByVal pmCurrentPayrollMonth As Entities.PayrollMonth, _
                                                           ByVal pmVacationTypeCode As String, _
                                                           ByVal pmCommit As Boolean)

            Dim VacationBalance As Decimal
            Dim EmployeeVacationBalance As Entities.EmployeeVacationBalance

            ' The figure comes from GetCalculatedVacationCurrentBalance; this method only stores
            ' it.
            VacationBalance = GetCalculatedVacationCurrentBalance(pmEmployee, pmVacationTypeCode, pmCurrentPayrollMonth)

            ' Only the first row per vacation type is used. A new row is added to the employee's
            ' collection so it is inserted on the next save. His stored balances are loaded first,
            ' so they are in the collection also for an employee sent in by the caller.
            GetEmployeeVacationBalances(pmEmployee.ClusterCode, pmEmployee.PropertyCode, pmEmployee.EmployeeNumber).ToList()
            EmployeeVacationBalance = (From VB In pmEmployee.EmployeeVacationBalances
                                          Where VB.VacationTypeCode = pmVacationTypeCode).FirstOrDefault

            '****************************************************
            'We Have To Add Employee Vacation Balance
            '****************************************************
            If EmployeeVacationBalance Is Nothing Then

                EmployeeVacationBalance = New Entities.EmployeeVacationBalance

                EmployeeVacationBalance.ClusterCode = pmEmployee.ClusterCode
                EmployeeVacationBalance.PropertyCode = pmEmployee.PropertyCode
                EmployeeVacationBalance.EmployeeNumber = pmEmployee.EmployeeNumber
                EmployeeVacationBalance.VacationTypeCode = pmVacationTypeCode
                EmployeeVacationBalance.CurrentBalance = VacationBalance

                pmEmployee.EmployeeVacationBalances.Add(EmployeeVacationBalance)

            Else
                ' An existing row's balance is replaced by the new figure, not incremented.
                EmployeeVacationBalance.CurrentBalance = VacationBalance
            End If

            ' With pmCommit False, the new or changed row stays pending in the DataContext for the
            ' caller's save.
            If pmCommit Then
                DataContext.SaveChanges()
            End If

        End Sub

        ''' <summary>
        ''' Refreshes the balance of every vacation type the property defines, each call unsaved,
        ''' then saves once at the end when pmCommit is true. Because the single-type method creates
        ''' missing rows, the employee ends up with a balance row for every type.
        ''' </summary>
        Public Sub CalculateEmployeeVacationCurrentBalances(ByVal pmEmployee As Entities.Employee, _
                                                            ByVal pmCurrentPayrollMonth As Entities.PayrollMonth,
                                                            ByVal pmCommit As Boolean) Implements ihr.IHR.CalculateEmployeeVacationCurrentBalances

            Dim VacationTypes As IQueryable(Of Entities.VacationType)
            VacationTypes = GetST().GetVacationTypes(pmEmployee.ClusterCode, pmEmployee.PropertyCode)

            For Each VacationType As Entities.VacationType In VacationTypes
                Call CalculateEmployeeVacationCurrentBalance(pmEmployee, pmCurrentPayrollMonth, VacationType.VacationTypeCode, False)
            Next

            If pmCommit Then
                DataContext.SaveChanges()
            End If

        End Sub

#End Region

#Region "Employee Vacation Balances"

        ''' <summary>
        ''' Narrows the property-wide query to one employee and is still deferred.
        ''' CalculateEmployeeVacationCurrentBalance enumerates it only to load the rows into the
        ''' context.
        ''' </summary>
        Private Function GetEmployeeVacationBalances(ByVal ClusterCode As String,
                                                     ByVal PropertyCode As String,
                                                     ByVal EmployeeNumber As String) As IQueryable(Of Entities.EmployeeVacationBalance)


            Dim EmployeesVacationsCurrentBalances As IQueryable(Of Entities.EmployeeVacationBalance)

            EmployeesVacationsCurrentBalances = GetEmployeesVacationsCurrentBalances(ClusterCode, PropertyCode)

            Return From VacationBalance In EmployeesVacationsCurrentBalances Where VacationBalance.EmployeeNumber = EmployeeNumber

        End Function

#End Region

    End Class

End Namespace
