' Validates and deletes employee movements and applies salary increases for the HR business
' manager. A movement carries detail rows, each naming a movement type, and both validation and
' deletion branch on that type to per-type routines. Budget checks run only when the HR setup asks
' for them. An increase changes the employee's current basic salary only when it starts on or
' before a cut-off taken from the current payroll month, and deleting an increase puts the old
' salary back under the same rule. ValidateDeleteEmployeeMovement allows deleting only the latest
' unposted movement.
Imports Raldano.Core

Imports Raldano.Bayan.Base

Imports SE = Raldano.Bayan.Entities
Imports SX = Raldano.Bayan.Entities.Extensions
Imports SP = Raldano.Bayan.Persistence

Imports System.Data.Entity
Imports System.Transactions

Namespace Bayan.Business.HR

    Partial Public Class HR
        Inherits Raldano.Bayan.Base.BusinessManagerBase
        Implements Raldano.Bayan.Interfaces.HR.IHR

#Region "Employee Movements"


        'Movement
        Private Sub ValidateUpdateEmployeeMovementDetails(ByVal EmployeeMovement As Raldano.Bayan.Entities.EmployeeMovement, ByVal CurrentPayrollMonth As SE.PayrollMonth)
            ' Before each sub-entity is validated, the movement date is copied onto it as its
            ' start date, so the per-type date checks see the movement's date. Budget checks
            ' combine values from the same movement: a proposed unit, occupation or salary is used
            ' when present, otherwise the employee's current one. For example, a movement with
            ' Unit and Increase details checks the budget under the Unit branch with the new unit
            ' and the increase's NewBasicSalary.
            Dim EmployeeMovementDetail As SE.EmployeeMovementDetail
            Dim Employee As SE.Employee = EmployeeMovement.Employee
            Dim HRSetup As SE.HRSetup = GetST().GetHRSetup(Employee.ClusterCode, Employee.PropertyCode)
            Dim PayrollSetup As SE.PayrollSetup = GetST().GetPayrollSetup(Employee.ClusterCode, Employee.PropertyCode)
            Dim EmployeeMovementAllowance As SE.EmployeeMovementAllowance
            Dim EmployeeMovementDependantTickets As SE.EmployeeMovementDependantTicketEntitlement

            ' ToList takes a snapshot, so the loop does not run over the live navigation
            ' collection.
            For Each EmployeeMovementDetail In EmployeeMovement.EmployeeMovementDetails.ToList
                Select Case EmployeeMovementDetail.MovementTypeID
                    Case SE.DBEnums.EmployeeMovementType.Increase
                        ' The start date must be set before validation, because the increase date
                        ' checks compare StartDate against earlier increases and payroll months.
                        EmployeeMovement.EmployeeMovementIncreas.StartDate = EmployeeMovement.MovementDate
                        ValidateUpdateEmployeeMovementIncrease(Employee, EmployeeMovement.EmployeeMovementIncreas, CurrentPayrollMonth)
                        If HRSetup.CheckAgainstJobBudgets Then
                            ' The budget year comes from the increase start date, which was just
                            ' set to the movement date. The check passes the new salary together
                            ' with any unit or occupation change in the same movement.
                            ValidateBudget(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovement.EmployeeMovementIncreas.StartDate.Year, If(EmployeeMovement.EmployeeMovementUnit Is Nothing, Employee.UnitID, EmployeeMovement.EmployeeMovementUnit.NewUnitID), If(EmployeeMovement.EmployeeMovementOccupation Is Nothing, Employee.OccupationCode, EmployeeMovement.EmployeeMovementOccupation.NewOccupationCode), Employee.EmployeeNumber, EmployeeMovement.EmployeeMovementIncreas.NewBasicSalary, Employee.CurrencyCode, PayrollSetup.MasterCurrencyCode, CurrentPayrollMonth, True, False)
                        End If

                    Case SE.DBEnums.EmployeeMovementType.Unit
                        EmployeeMovement.EmployeeMovementUnit.StartDate = EmployeeMovement.MovementDate
                        ValidateUpdateEmployeeMovementUnit(Employee, EmployeeMovement.EmployeeMovementUnit, EmployeeMovement.EmployeeMovementOccupation, CurrentPayrollMonth)
                        If HRSetup.CheckAgainstJobBudgets Then ValidateBudget(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovement.MovementDate.Year, EmployeeMovement.EmployeeMovementUnit.NewUnitID, If(EmployeeMovement.EmployeeMovementOccupation Is Nothing, Employee.OccupationCode, EmployeeMovement.EmployeeMovementOccupation.NewOccupationCode), Employee.EmployeeNumber, If(EmployeeMovement.EmployeeMovementIncreas Is Nothing, Employee.CurrentBasicSalary, EmployeeMovement.EmployeeMovementIncreas.NewBasicSalary), Employee.CurrencyCode, PayrollSetup.MasterCurrencyCode, CurrentPayrollMonth, True, False)

                    Case SE.DBEnums.EmployeeMovementType.Occupation
                        EmployeeMovement.EmployeeMovementOccupation.StartDate = EmployeeMovement.MovementDate
                        ValidateUpdateEmployeeMovementOccupation(Employee, EmployeeMovement.EmployeeMovementOccupation, EmployeeMovement.EmployeeMovementUnit, EmployeeMovement.EmployeeMovementGrade, CurrentPayrollMonth)
                        If HRSetup.CheckAgainstJobBudgets Then ValidateBudget(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovement.MovementDate.Year, If(EmployeeMovement.EmployeeMovementUnit Is Nothing, Employee.UnitID, EmployeeMovement.EmployeeMovementUnit.NewUnitID), EmployeeMovement.EmployeeMovementOccupation.NewOccupationCode, Employee.EmployeeNumber, If(EmployeeMovement.EmployeeMovementIncreas Is Nothing, Employee.CurrentBasicSalary, EmployeeMovement.EmployeeMovementIncreas.NewBasicSalary), Employee.CurrencyCode, PayrollSetup.MasterCurrencyCode, CurrentPayrollMonth, True, False)

                    Case SE.DBEnums.EmployeeMovementType.Grade
                        EmployeeMovement.EmployeeMovementGrade.StartDate = EmployeeMovement.MovementDate
                        ValidateUpdateEmployeeMovementGrade(Employee, EmployeeMovement.EmployeeMovementGrade, EmployeeMovement.EmployeeMovementOccupation, CurrentPayrollMonth)

                    ' VB Case branches do not fall through, so a GradeOrder detail is neither
                    ' stamped nor validated here and never reaches the Allowances branch.
                    Case SE.DBEnums.EmployeeMovementType.GradeOrder
                    Case SE.DBEnums.EmployeeMovementType.Allowances
                        ' Each allowance gets the movement's date and MovementID, so all allowance
                        ' rows in one movement share one start date and belong to that movement.
                        For Each EmployeeMovementAllowance In EmployeeMovement.EmployeeMovementAllowances
                            EmployeeMovementAllowance.StartDate = EmployeeMovement.MovementDate
                            EmployeeMovementAllowance.MovementID = EmployeeMovement.MovementID
                        Next
                        ValidateUpdateEmployeeMovementAllowance(Employee, EmployeeMovement.EmployeeMovementAllowances, CurrentPayrollMonth)

                    Case SE.DBEnums.EmployeeMovementType.ContractMaritalStatus
                        EmployeeMovement.EmployeeMovementContractMaritalState.StartDate = EmployeeMovement.MovementDate
                        ValidateUpdateEmployeeMovementContractMaritalState(Employee, EmployeeMovement.EmployeeMovementContractMaritalState, CurrentPayrollMonth)

                    Case SE.DBEnums.EmployeeMovementType.TicketEntitlement
                        ' The main ticket entitlement is optional. A movement may change only
                        ' dependants' tickets, so the main entitlement is stamped only when it
                        ' exists.
                        If EmployeeMovement.EmployeeMovementTicketEntitlement IsNot Nothing Then
                            EmployeeMovement.EmployeeMovementTicketEntitlement.StartDate = EmployeeMovement.MovementDate
                        End If
                        For Each EmployeeMovementDependantTickets In EmployeeMovement.EmployeeMovementDependantTicketEntitlements
                            EmployeeMovementDependantTickets.StartDate = EmployeeMovement.MovementDate
                            EmployeeMovementDependantTickets.MovementID = EmployeeMovement.MovementID
                        Next
                        ' With a main entitlement, its validator also receives the dependant rows.
                        ' Without one, the movement date is checked directly and the dependants
                        ' are validated separately.
                        If EmployeeMovement.EmployeeMovementTicketEntitlement IsNot Nothing Then
                            ValidateUpdateEmployeeMovementTicketEntitlement(Employee, EmployeeMovement.EmployeeMovementTicketEntitlement, EmployeeMovement.EmployeeMovementDependantTicketEntitlements, CurrentPayrollMonth)
                        Else
                            ValidateEmployeeMovementStartDate(Employee, EmployeeMovement.MovementDate, CurrentPayrollMonth, Nothing)
                            ValidateEmployeeMovementDependantTicketEntitlement(Employee, EmployeeMovement.EmployeeMovementDependantTicketEntitlements, CurrentPayrollMonth, False)
                        End If

                    Case SE.DBEnums.EmployeeMovementType.BonusEligiblity
                        EmployeeMovement.EmployeeMovementBonusEligibility.StartDate = EmployeeMovement.MovementDate
                        ' EmployeeMovement.Employee is the same object as the local Employee read
                        ' at the top of the method.
                        ValidateUpdateEmployeeMovementBonusEligibilty(EmployeeMovement.Employee, EmployeeMovement.EmployeeMovementBonusEligibility, CurrentPayrollMonth)

                    Case SE.DBEnums.EmployeeMovementType.ServiceCharge
                        EmployeeMovement.EmployeeMovementServiceCharge.StartDate = EmployeeMovement.MovementDate
                        ValidateUpdateEmployeeMovementServiceCharges(Employee, EmployeeMovement.EmployeeMovementServiceCharge, CurrentPayrollMonth)
                End Select
            Next
        End Sub

        ''' <summary>
        ''' Throws unless the movement is the employee's latest by MovementDate and is not yet
        ''' posted. The two conditions are joined with OrElse, so failing either one is enough to
        ''' throw.
        ''' </summary>
        Private Sub ValidateDeleteEmployeeMovement(ByVal EmployeeMovement As Raldano.Bayan.Entities.EmployeeMovement, ByVal UserID As Integer)
            If Not IsLastEmployeeMovement(EmployeeMovement) OrElse EmployeeMovement.Posted Then Throw New SX.OnlyLastUnpostedMovementCanBeDeletedException()
        End Sub

        ''' <summary>
        ''' Each detail row is removed from the context, and the matching per-type delete runs with
        ''' Commit False. All removals and salary reversals therefore wait for the single
        ''' SaveChanges at the end. A GradeOrder detail has its row removed and nothing else.
        ''' </summary>
        Private Sub DeleteEmployeeMovementDetails(ByVal EmployeeMovement As Raldano.Bayan.Entities.EmployeeMovement, ByVal CurrentPayrollMonth As SE.PayrollMonth, ByVal Commit As Boolean)
            Dim EmployeeMovementDetail As SE.EmployeeMovementDetail
            Dim EmployeeMovementAllowance As SE.EmployeeMovementAllowance
            Dim EmployeeMovementDependantTickets As SE.EmployeeMovementDependantTicketEntitlement

            ' ToList is needed because removing a detail can change the EmployeeMovementDetails
            ' collection while the loop is still running.
            For Each EmployeeMovementDetail In EmployeeMovement.EmployeeMovementDetails.ToList
                DataContext.EmployeeMovementDetails.Remove(EmployeeMovementDetail)
                Select Case EmployeeMovementDetail.MovementTypeID
                    Case SE.DBEnums.EmployeeMovementType.Increase
                        ' Deleting an increase also resets the employee's current basic salary to
                        ' the increase's OldBasicSalary, subject to the payroll-month cut-off in
                        ' UpdateEmployeeSalary.
                        DeleteEmployeeMovementIncrease(EmployeeMovement.Employee, EmployeeMovement.EmployeeMovementIncreas, CurrentPayrollMonth, False)
                    Case SE.DBEnums.EmployeeMovementType.Unit
                        DeleteEmployeeMovementUnit(EmployeeMovement.Employee, EmployeeMovement.EmployeeMovementUnit, CurrentPayrollMonth, False)
                    Case SE.DBEnums.EmployeeMovementType.Occupation
                        DeleteEmployeeMovementOccupation(EmployeeMovement.Employee, EmployeeMovement.EmployeeMovementOccupation, CurrentPayrollMonth, False)
                    Case SE.DBEnums.EmployeeMovementType.Grade
                        DeleteEmployeeMovementGrades(EmployeeMovement.Employee, EmployeeMovement.EmployeeMovementGrade, CurrentPayrollMonth, False)
                    Case SE.DBEnums.EmployeeMovementType.Allowances
                        ' The allowance and dependant ticket loops also snapshot their
                        ' collections, because each delete removes an item from the collection
                        ' being looped over.
                        For Each EmployeeMovementAllowance In EmployeeMovement.EmployeeMovementAllowances.ToList
                            DeleteEmployeeMovementAllowances(EmployeeMovementAllowance, CurrentPayrollMonth, False)
                        Next
                    Case SE.DBEnums.EmployeeMovementType.ContractMaritalStatus
                        DeleteEmployeeMovementContractMaritalStates(EmployeeMovement.Employee, EmployeeMovement.EmployeeMovementContractMaritalState, CurrentPayrollMonth, False)
                    Case SE.DBEnums.EmployeeMovementType.TicketEntitlement
                        If EmployeeMovement.EmployeeMovementTicketEntitlement IsNot Nothing Then DeleteEmployeeMovementTicketEntitlements(EmployeeMovement.Employee, EmployeeMovement.EmployeeMovementTicketEntitlement, CurrentPayrollMonth, False)
                        For Each EmployeeMovementDependantTickets In EmployeeMovement.EmployeeMovementDependantTicketEntitlements.ToList
                            DeleteEmployeeMovementDependantTicketEntitlements(EmployeeMovementDependantTickets, CurrentPayrollMonth, False)
                        Next
                    Case SE.DBEnums.EmployeeMovementType.BonusEligiblity
                        DeleteEmployeeMovementBonusEligibilities(EmployeeMovement.Employee, EmployeeMovement.EmployeeMovementBonusEligibility, CurrentPayrollMonth, False)
                    Case SE.DBEnums.EmployeeMovementType.ServiceCharge
                        DeleteEmployeeMovementServiceCharges(EmployeeMovement.Employee, EmployeeMovement.EmployeeMovementServiceCharge, CurrentPayrollMonth, False)
                End Select

            Next

            ' The save runs once, after every detail is handled, so a Commit of False leaves the
            ' whole deletion pending in the context.
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' Sorts all of the employee's movements by MovementDate, newest first, and compares the
        ''' first one with the given movement. An employee with no movements counts as true.
        ''' Movements that share the newest date are not sorted further here, so which of them
        ''' counts as last is not fixed by this query.
        ''' </summary>
        Private Function IsLastEmployeeMovement(ByVal EmployeeMovement As SE.EmployeeMovement) As Boolean
            Dim LastEmployeeMovement As SE.EmployeeMovement = GetEmployeeMovements(EmployeeMovement.ClusterCode, EmployeeMovement.PropertyCode, EmployeeMovement.EmployeeNumber).OrderByDescending(Function(Movement) Movement.MovementDate).FirstOrDefault

            ' Both ClusterCode and MovementID must match the newest movement.
            Return (LastEmployeeMovement Is Nothing OrElse (EmployeeMovement.ClusterCode = LastEmployeeMovement.ClusterCode AndAlso LastEmployeeMovement.MovementID = EmployeeMovement.MovementID))
        End Function
#Region "Increase"

        ''' <summary>
        ''' The salary is updated with Commit False before the increase row is added. One
        ''' SaveChanges(Commit) then saves the salary change and the new row together.
        ''' </summary>
        Private Sub InsertEmployeeMovementIncrease(ByVal Employee As SE.Employee, ByVal EmployeeMovementIncrease As SE.EmployeeMovementIncreas, ByVal CurrentPayrollMonth As SE.PayrollMonth, ByVal Commit As Boolean)
            UpdateEmployeeSalary(Employee, CurrentPayrollMonth, EmployeeMovementIncrease.NewBasicSalary, EmployeeMovementIncrease.StartDate, False)
            DataContext.EmployeeMovementIncreases.Add(EmployeeMovementIncrease)
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' Restores OldBasicSalary under the same cut-off rule used on insert. An increase whose
        ''' start date came after the cut-off never changed the salary, so deleting it leaves the
        ''' salary as it is.
        ''' </summary>
        Public Sub DeleteEmployeeMovementIncrease(ByVal Employee As SE.Employee, ByVal EmployeeMovementIncrease As SE.EmployeeMovementIncreas, ByVal CurrentPayrollMonth As SE.PayrollMonth, ByVal Commit As Boolean)
            UpdateEmployeeSalary(Employee, CurrentPayrollMonth, EmployeeMovementIncrease.OldBasicSalary, EmployeeMovementIncrease.StartDate, False)

            DataContext.EmployeeMovementIncreases.Remove(EmployeeMovementIncrease)
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' Sets CurrentBasicSalary only when the increase starts on or before a cut-off date. The
        ''' cut-off is the last day of the current payroll month if the payroll setup applies
        ''' mid-month increases to basic salary, and the first day otherwise. Example: for a month
        ''' running from the 1st to the 31st and an increase starting on the 15th, the salary
        ''' changes with mid-month increases on (15 ≤ 31) and stays unchanged with them off (15 &gt;
        ''' 1).
        ''' </summary>
        Private Sub UpdateEmployeeSalary(ByVal Employee As SE.Employee, ByVal CurrentPayrollMonth As SE.PayrollMonth, ByVal NewBasicSalary As Decimal, ByVal IncreaseStartDate As DateTime, ByVal Commit As Boolean)
            Dim EmployeePers As New SP.DBContext.EmployeePrst(DataContext)
            Dim PayrollMonthDate As DateTime
            Dim PayrollSetup As SE.PayrollSetup = GetST().GetPayrollSetup(Employee.ClusterCode, Employee.PropertyCode)

            ' With no current payroll month, PayrollMonthDate keeps the DateTime default, its
            ' minimum value. Then only a start date equal to that minimum passes the comparison
            ' below, and ValidateEmployeeMovementIncrease rejects such a start date.
            If CurrentPayrollMonth IsNot Nothing Then
                If PayrollSetup.ApplyMidMonthIncreaseToBasicSalary Then
                    PayrollMonthDate = CurrentPayrollMonth.LastDate
                Else
                    PayrollMonthDate = CurrentPayrollMonth.FirstDate
                End If
            End If
            If IncreaseStartDate <= PayrollMonthDate Then
                Employee.CurrentBasicSalary = NewBasicSalary
                ' Commit is passed through to the persistence helper, so insert and delete (which
                ' pass False) leave saving to their own SaveChanges call.
                EmployeePers.Update(Employee, Commit)
            End If
        End Sub

        ''' <summary>
        ''' Insert and update apply the same rules through ValidateEmployeeMovementIncrease.
        ''' </summary>
        Private Sub ValidateInsertEmployeeMovementIncrease(ByVal Employee As SE.Employee, ByVal EmployeeMovementIncrease As SE.EmployeeMovementIncreas, ByVal CurrentPayrollMonth As SE.PayrollMonth)
            ValidateEmployeeMovementIncrease(Employee, EmployeeMovementIncrease, CurrentPayrollMonth)
        End Sub

        Private Sub ValidateUpdateEmployeeMovementIncrease(ByVal Employee As SE.Employee, ByVal EmployeeMovementIncrease As SE.EmployeeMovementIncreas, ByVal CurrentPayrollMonth As SE.PayrollMonth)
            ValidateEmployeeMovementIncrease(Employee, EmployeeMovementIncrease, CurrentPayrollMonth)
        End Sub

        ''' <summary>
        ''' Checks run in a fixed order: required fields first, then dates, then salary amounts. The
        ''' first failure throws and stops the rest. Comparing StartDate with Nothing tests for the
        ''' default Date value.
        ''' </summary>
        Private Sub ValidateEmployeeMovementIncrease(ByVal Employee As SE.Employee, ByVal EmployeeMovementIncrease As SE.EmployeeMovementIncreas, ByVal CurrentPayrollMonth As SE.PayrollMonth)
            If String.IsNullOrEmpty(EmployeeMovementIncrease.ClusterCode) Then Throw New SX.RequiredFieldException(MainHelper.GetPropertyName(Of SE.EmployeeMovementIncreas, String)(Function(T) T.ClusterCode))
            If EmployeeMovementIncrease.StartDate = Nothing Then Throw New SX.RequiredFieldException(MainHelper.GetPropertyName(Of SE.EmployeeMovementIncreas, Date)(Function(T) T.StartDate))
            ValidateEmployeeMovementIncreaseStartDate(Employee, EmployeeMovementIncrease, CurrentPayrollMonth)
            ValidateEmployeeMovementIncreaseSalary(Employee, EmployeeMovementIncrease)
        End Sub

        Private Sub ValidateEmployeeMovementIncreaseStartDate(ByVal Employee As SE.Employee, ByVal EmployeeMovementIncrease As SE.EmployeeMovementIncreas, ByVal CurrentPayrollMonth As SE.PayrollMonth)
            Dim PreviousIncrease As SE.EmployeeMovementIncreas
            Dim FirstSystemPayrollMonth As SE.PayrollMonth

            ' The previous increase leaves out this movement's own increase, so an increase being
            ' updated is not compared against itself.
            PreviousIncrease = GetPreviousEmployeeIncrease(Employee, EmployeeMovementIncrease)

            ' The start date must be strictly later than the previous increase's start date, so
            ' two increases on the same day are rejected.
            If PreviousIncrease IsNot Nothing AndAlso EmployeeMovementIncrease.StartDate <= PreviousIncrease.StartDate Then Throw New SX.MovementStartDateShouldbeGreaterthanLastMovementStartDateException()
            ' CurrentPayrollMonth is read only when the employee is new, because AndAlso
            ' short-circuits. A new employee's increase must start after the current payroll month
            ' ends.
            If GetEmployeeState(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) = SX.Constants.EmployeeStateEnum.New_Employee AndAlso EmployeeMovementIncrease.StartDate <= CurrentPayrollMonth.LastDate Then Throw New SX.IncreaseStartDateforNewEmployeesShouldbeInNextPayrollMonthsException()
            If Not TransactionwithinEmployeeWorkInterval(Employee, EmployeeMovementIncrease.StartDate) Then Throw New SX.MovementStartDateOutsideEmployeeWorkIntervalException()

            FirstSystemPayrollMonth = GetST().GetFirstPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)
            ' When no first payroll month is set up for the cluster and property, this lower bound
            ' is skipped.
            If FirstSystemPayrollMonth IsNot Nothing AndAlso EmployeeMovementIncrease.StartDate < FirstSystemPayrollMonth.FirstDate Then Throw New SX.IncreaseStartDateMustbeWithinSystemPayrollMonthsException()

        End Sub

        ''' <summary>
        ''' Requires OldBasicSalary + IncreaseAmount = NewBasicSalary exactly, within the currency's
        ''' allowed decimals, and a NewBasicSalary of zero or more. Example: 1000 + 250 = 1250
        ''' passes, while 1000 + 250 with a new salary of 1200 fails. A negative amount such as 1000
        ''' - 200 = 800 passes. The old salary must also continue the employee's chain of increases.
        ''' </summary>
        Private Sub ValidateEmployeeMovementIncreaseSalary(ByVal Employee As SE.Employee, ByVal EmployeeMovementincrease As SE.EmployeeMovementIncreas)
            Dim EntityTypeName As String = New SX.AnonymousTypes.EntityType(GetType(SE.EmployeeMovementIncreas).Name).EntityName
            Dim EmployeePreviousIncrease As SE.EmployeeMovementIncreas

            ' An increase that leaves the salary unchanged is rejected first, before any amount
            ' checks.
            If EmployeeMovementincrease.OldBasicSalary = EmployeeMovementincrease.NewBasicSalary Then Throw New SX.ThereisNoChangesException(EntityTypeName, MainHelper.GetPropertyName(Of SE.EmployeeMovementIncreas, Decimal)(Function(x) x.OldBasicSalary))

            ' NoDecimals is used only in the exception messages. The checks below read
            ' CurrencyDecimals again.
            Dim NoDecimals As Integer = Employee.Currency.CurrencyDecimals

            If Not SX.Functions.IsValidDecimalFormat(EmployeeMovementincrease.OldBasicSalary, Employee.Currency.CurrencyDecimals) Then Throw New SX.InvalidNumberofDecimalsException(MainHelper.GetPropertyName(Of SE.EmployeeMovementIncreas, Decimal)(Function(x) x.OldBasicSalary), NoDecimals)
            If Not SX.Functions.IsValidDecimalFormat(EmployeeMovementincrease.NewBasicSalary, Employee.Currency.CurrencyDecimals) Then Throw New SX.InvalidNumberofDecimalsException(MainHelper.GetPropertyName(Of SE.EmployeeMovementIncreas, Decimal)(Function(x) x.NewBasicSalary), NoDecimals)

            ' IncreaseAmount is a Decimal, so comparing it with Nothing tests for zero, and a zero
            ' increase is rejected here.
            If EmployeeMovementincrease.IncreaseAmount = Nothing Then Throw New SX.InvalidValueException(MainHelper.GetPropertyName(Of SE.EmployeeMovementIncreas, Decimal)(Function(T) T.IncreaseAmount))
            If EmployeeMovementincrease.OldBasicSalary + EmployeeMovementincrease.IncreaseAmount <> EmployeeMovementincrease.NewBasicSalary Then Throw New SX.InvalidValueException(MainHelper.GetPropertyName(Of SE.EmployeeMovementIncreas, Decimal)(Function(T) T.NewBasicSalary))
            If EmployeeMovementincrease.NewBasicSalary < 0 Then Throw New SX.InvalidValueException(MainHelper.GetPropertyName(Of SE.EmployeeMovementIncreas, Decimal)(Function(T) T.NewBasicSalary))

            ' Only the previous increase within the current work interval is checked, so the chain
            ' of salaries can restart after the employee's work interval changes.
            EmployeePreviousIncrease = GetEmployeePreviousIncreasewithinCurrentWorkInterval(Employee, EmployeeMovementincrease)
            If EmployeePreviousIncrease IsNot Nothing AndAlso EmployeePreviousIncrease.NewBasicSalary <> EmployeeMovementincrease.OldBasicSalary Then Throw New SX.IncreaseOldBasicSalaryMustBeSameAsLastIncreaseNewBasicSalaryException()
        End Sub

        Private Function GetPreviousEmployeeIncrease(ByVal Employee As SE.Employee, ByVal EmployeeMovementIncrease As SE.EmployeeMovementIncreas) As SE.EmployeeMovementIncreas
            ' Returns the increase with the latest start date among the employee's other
            ' movements. When an increase is edited, this can be an increase that starts later
            ' than it, and the start-date check in ValidateEmployeeMovementIncreaseStartDate then
            ' rejects the edit.
            Return GetEmployeeMovements(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).Where(Function(Movement) Movement.EmployeeMovementIncreas IsNot Nothing AndAlso Movement.EmployeeMovementIncreas.MovementID <> EmployeeMovementIncrease.MovementID).OrderByDescending(Function(Movement) Movement.EmployeeMovementIncreas.StartDate).Select(Function(Movement) Movement.EmployeeMovementIncreas).FirstOrDefault
        End Function
#End Region
#End Region

    End Class
End Namespace
