' Applies and checks the detail side of an employee movement. A movement carries detail rows, each
' with a MovementTypeID, and a matching sub-entity (increase, unit, occupation, grade, allowances,
' marital state, ticket entitlements, bonus eligibility, service charge) that holds the new
' values. The insert, validate and update paths walk those rows and dispatch on the type, so one
' movement can change several employee attributes at once. Validation stamps each sub-entity's
' StartDate with the movement date and, when the HR setup asks for it, checks job budgets against
' the combined new unit, occupation and salary. The public update and delete methods run load,
' validate, apply or undo detail effects, then persist the movement; inner steps get False as
' their commit flag and the caller's Commit reaches only the last SaveChanges.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Core.Framework.Persistence.DbCxt


Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR

        ''' <summary>
        ''' Updates a movement in a fixed order: validate first, then re-apply its new values to the
        ''' employee, then persist the movement row. A rejected update throws before any employee
        ''' data is touched.
        ''' </summary>
        Public Sub UpdateEmployeeMovement(EmployeeMovement As EmployeeMovement, UserID As Integer, Commit As Boolean) Implements IHR.UpdateEmployeeMovement
            ' The employee is found from the keys on the movement, so the payroll month below
            ' belongs to that employee's cluster and property.
            Dim _employee = GetEmployee(EmployeeMovement.ClusterCode, EmployeeMovement.PropertyCode, EmployeeMovement.EmployeeNumber)
            Dim _payrollMonth = GetCurrentPayrollMonth(_employee.ClusterCode, _employee.PropertyCode)
            ValidateUpdateEmployeeMovement(EmployeeMovement, _payrollMonth, UserID)
            ' Pushes each detail's new values onto the employee record; False keeps this step from
            ' committing on its own.
            UpdateEmployeeMovementDetails(_employee, EmployeeMovement, _payrollMonth, False)
            Dim _employeeMovementPrst As New EmployeeMovementPrst(DataContext)
            _employeeMovementPrst.Update(EmployeeMovement, False)
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' Removes a movement by cluster and ID. Its detail effects are undone while the movement
        ''' and its sub-entities are still loaded, and only then is the movement row deleted.
        ''' </summary>
        Public Sub DeleteEmployeeMovement(ClusterCode As String, MovementID As Integer, UserID As Integer, Commit As Boolean) Implements IHR.DeleteEmployeeMovement
            Dim _employeeMovement = GetEmployeeMovement(ClusterCode, MovementID)
            ' The property code for the payroll month is not a parameter; it comes from the stored
            ' movement.
            Dim _payrollMonth = GetST().GetCurrentPayrollMonth(_employeeMovement.ClusterCode, _employeeMovement.PropertyCode)
            ValidateDeleteEmployeeMovement(_employeeMovement, UserID)
            DeleteEmployeeMovementDetails(_employeeMovement, _payrollMonth, False)

            Dim _employeemovementPrst As New EmployeeMovementPrst(DataContext)
            _employeemovementPrst.Delete(_employeeMovement, False)
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' Both ToList calls pull the data into memory, so the Any filter runs over each movement's
        ''' loaded details rather than in the database. For example, a movement with Increase and
        ''' Unit details matches a MovementTypeID of either type.
        ''' </summary>
        Private Function GetEmployeeMovementsByMovementTypeID(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, MovementTypeID As Integer) As IQueryable(Of EmployeeMovement)
            Return From EM In GetEmployeeMovements(ClusterCode, PropertyCode, EmployeeNumber).ToList.AsQueryable
                   Where EM.EmployeeMovementDetails.ToList.Any(Function(x) x.MovementTypeID = MovementTypeID)
        End Function

#Region "Insert"
        ''' <summary>
        ''' Inserts the sub-entity records for each detail row of a movement by dispatching on its
        ''' MovementTypeID. Every insert gets False as its commit flag, so nothing is saved here.
        ''' </summary>
        Private Sub InsertEmployeeMovementDetails(Employee As Employee, EmployeeMovement As EmployeeMovement, CurrentPayrollMonth As PayrollMonth, Commit As Boolean)
            ' The loop runs over a ToList snapshot because the body adds to
            ' EmployeeMovementDetails, and enumerating the live collection while it changes would
            ' invalidate the enumerator.
            For Each OMovementdetail As EmployeeMovementDetail In EmployeeMovement.EmployeeMovementDetails.ToList()
                EmployeeMovement.EmployeeMovementDetails.Add(OMovementdetail)
                Select Case OMovementdetail.MovementTypeID
                    Case MovementTypes.Increase
                        InsertEmployeeMovementIncrease(Employee, EmployeeMovement.EmployeeMovementIncreas, CurrentPayrollMonth, False)
                    Case MovementTypes.Unit
                        InsertEmployeeMovementUnit(Employee, EmployeeMovement.EmployeeMovementUnit, CurrentPayrollMonth, False)
                    Case MovementTypes.Occupation
                        InsertEmployeeMovementOccupation(Employee, EmployeeMovement.EmployeeMovementOccupation, CurrentPayrollMonth, False)
                    Case MovementTypes.Grade
                        InsertEmployeeMovementGrades(Employee, EmployeeMovement.EmployeeMovementGrade, CurrentPayrollMonth, False)
                    Case MovementTypes.Allowance
                        ' An Allowance detail covers the whole EmployeeMovementAllowances
                        ' collection, so each allowance is inserted in turn.
                        For Each EmployeeMovementAllowance As EmployeeMovementAllowance In EmployeeMovement.EmployeeMovementAllowances
                            InsertEmployeeMovementAllowances(Employee, EmployeeMovementAllowance, CurrentPayrollMonth, False)
                        Next
                    Case MovementTypes.Marital_state
                        InsertEmployeeMovementContractMaritalStates(Employee, EmployeeMovement.EmployeeMovementContractMaritalState, CurrentPayrollMonth, False)
                    Case MovementTypes.TicketEntitlement
                        ' The main ticket entitlement is optional, but the dependant entitlements
                        ' below are iterated whether it is present or not.
                        If EmployeeMovement.EmployeeMovementTicketEntitlement IsNot Nothing Then
                            InsertEmployeeMovementTicketEntitlements(Employee, EmployeeMovement.EmployeeMovementTicketEntitlement, CurrentPayrollMonth, False)

                        End If
                        For Each EmployeeMovementDependantTicketEntitlement As EmployeeMovementDependantTicketEntitlement In EmployeeMovement.EmployeeMovementDependantTicketEntitlements
                            InsertEmployeeMovementDependantTicketEntitlements(EmployeeMovementDependantTicketEntitlement, CurrentPayrollMonth)

                        Next

                    Case MovementTypes.BonusEligibility
                        InsertEmployeeMovementBonusEligibilities(Employee, EmployeeMovement.EmployeeMovementBonusEligibility, CurrentPayrollMonth, False)
                    Case MovementTypes.ServiceCharge
                        InsertEmployeeMovementServiceCharges(Employee, EmployeeMovement.EmployeeMovementServiceCharge, CurrentPayrollMonth, False)
                End Select
            Next

        End Sub
        ''' <summary>
        ''' Runs the employee-level checks for a new movement before the per-detail checks. The
        ''' user's permission to transact for this employee comes first.
        ''' </summary>
        Private Sub ValidateInsertEmployeeMovement(Employee As Employee, EmployeeMovement As EmployeeMovement, CurrentPayrollMonth As PayrollMonth, UserID As Integer)
            ValidateEmployeeHRTransaction(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, UserID)
            ' A movement date may be used only once per employee. Any existing movement with the
            ' same MovementDate throws DuplicateMovementDateException.
            Dim ExistingMovement = (From Movement In GetEmployeeMovements(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
                                   Where Movement.MovementDate = EmployeeMovement.MovementDate
                                   ).FirstOrDefault()
            If ExistingMovement IsNot Nothing Then
                Throw New DuplicateMovementDateException
            End If

            ValidateInsertEmployeeMovementDetails(Employee, EmployeeMovement, CurrentPayrollMonth)

        End Sub

        ''' <summary>
        ''' Validates each detail of a new movement. For every type except Personal_Info it first
        ''' sets the sub-entity's StartDate to MovementDate, so the type-specific validator and the
        ''' later insert both see the movement date.
        ''' </summary>
        Private Sub ValidateInsertEmployeeMovementDetails(Employee As Employee, EmployeeMovement As EmployeeMovement, CurrentPayrollMonth As PayrollMonth)
            ' The HR and payroll setups are read once before the loop and shared by all the budget
            ' checks.
            Dim _hRSetup = GetST().GetHRSetup(EmployeeMovement.ClusterCode, EmployeeMovement.PropertyCode)
            Dim _payrollSetup = GetST().GetPayrollSetup(EmployeeMovement.ClusterCode, EmployeeMovement.PropertyCode)
            For Each OMovementdetail As EmployeeMovementDetail In EmployeeMovement.EmployeeMovementDetails.ToList()
                Select Case OMovementdetail.MovementTypeID

                    Case MovementTypes.Increase
                        ' StartDate is set before the budget call below, so the budget year taken
                        ' from StartDate equals MovementDate.Year.
                        EmployeeMovement.EmployeeMovementIncreas.StartDate = EmployeeMovement.MovementDate
                        ValidateInsertEmployeeMovementIncrease(Employee, EmployeeMovement.EmployeeMovementIncreas, CurrentPayrollMonth)
                        'Check Budget VALIDATION
                        If _hRSetup.CheckAgainstJobBudgets Then
                            ' Budget input combines the movement's other sub-entities with the
                            ' employee's current values. For example, a movement with Increase and
                            ' Unit but no Occupation is checked with the new unit ID, the
                            ' employee's current occupation code and the new basic salary. This
                            ' case passes the last two flags as False, True.
                            Me.ValidateBudget(Employee.ClusterCode,
                                     Employee.PropertyCode,
                                     EmployeeMovement.EmployeeMovementIncreas.StartDate.Year,
                                     If(EmployeeMovement.EmployeeMovementUnit Is Nothing, Employee.UnitID, EmployeeMovement.EmployeeMovementUnit.NewUnitID),
                                     If(EmployeeMovement.EmployeeMovementOccupation Is Nothing, Employee.OccupationCode, EmployeeMovement.EmployeeMovementOccupation.NewOccupationCode),
                                     Employee.EmployeeNumber,
                                     EmployeeMovement.EmployeeMovementIncreas.NewBasicSalary,
                                     Employee.CurrencyCode,
                                     _payrollSetup.MasterCurrencyCode,
                                     CurrentPayrollMonth,
                                     False,
                                     True)
                        End If


                    Case MovementTypes.Unit
                        ' The unit validator also receives the occupation sub-entity, which may be
                        ' Nothing when the movement does not change occupation.
                        EmployeeMovement.EmployeeMovementUnit.StartDate = EmployeeMovement.MovementDate
                        ValidateInsertEmployeeMovementUnit(Employee, EmployeeMovement.EmployeeMovementUnit, EmployeeMovement.EmployeeMovementOccupation, CurrentPayrollMonth)
                        'Check Budget VALIDATION
                        If _hRSetup.CheckAgainstJobBudgets Then
                            ' Same budget check as for Increase but keyed on the new unit. Salary
                            ' falls back to CurrentBasicSalary when the movement has no increase,
                            ' and the last two flags are True, False.
                            Me.ValidateBudget(Employee.ClusterCode,
                                     Employee.PropertyCode,
                                     EmployeeMovement.MovementDate.Year,
                                     EmployeeMovement.EmployeeMovementUnit.NewUnitID,
                                     If(EmployeeMovement.EmployeeMovementOccupation Is Nothing, Employee.OccupationCode, EmployeeMovement.EmployeeMovementOccupation.NewOccupationCode),
                                     Employee.EmployeeNumber,
                                     If(EmployeeMovement.EmployeeMovementIncreas Is Nothing, Employee.CurrentBasicSalary, EmployeeMovement.EmployeeMovementIncreas.NewBasicSalary),
                                      Employee.CurrencyCode,
                                       _payrollSetup.MasterCurrencyCode,
                                       CurrentPayrollMonth,
                                       True,
                                       False)
                        End If

                    Case MovementTypes.Occupation
                        EmployeeMovement.EmployeeMovementOccupation.StartDate = EmployeeMovement.MovementDate
                        ' The occupation validator gets the unit and grade sub-entities and the
                        ' movement date as well, so a movement that changes several of these is
                        ' checked as a whole.
                        ValidateInsertEmployeeMovementOccupation(Employee, EmployeeMovement.EmployeeMovementOccupation, EmployeeMovement.EmployeeMovementUnit, EmployeeMovement.EmployeeMovementGrade, CurrentPayrollMonth, EmployeeMovement.MovementDate)
                        'Check Budget VALIDATION
                        If _hRSetup.CheckAgainstJobBudgets Then
                            ' Budget is checked against the new occupation code, with unit and
                            ' salary taken from the movement if present and otherwise from the
                            ' employee.
                            Me.ValidateBudget(Employee.ClusterCode,
                                     Employee.PropertyCode,
                                     EmployeeMovement.MovementDate.Year,
                                     If(EmployeeMovement.EmployeeMovementUnit Is Nothing, Employee.UnitID, EmployeeMovement.EmployeeMovementUnit.NewUnitID),
                                     EmployeeMovement.EmployeeMovementOccupation.NewOccupationCode,
                                     Employee.EmployeeNumber,
                                      If(EmployeeMovement.EmployeeMovementIncreas Is Nothing, Employee.CurrentBasicSalary, EmployeeMovement.EmployeeMovementIncreas.NewBasicSalary),
                                      Employee.CurrencyCode,
                                       _payrollSetup.MasterCurrencyCode,
                                       CurrentPayrollMonth,
                                       True,
                                       False)

                        End If

                    Case MovementTypes.Grade
                        ' Grade changes are validated but have no budget check.
                        EmployeeMovement.EmployeeMovementGrade.StartDate = EmployeeMovement.MovementDate
                        ValidateInsertEmployeeMovementGrade(Employee, EmployeeMovement.EmployeeMovementGrade, EmployeeMovement.EmployeeMovementOccupation, CurrentPayrollMonth)

                    ' Personal_Info details get no StartDate stamp and no validation here.
                    Case MovementTypes.Personal_Info

                    ' Every allowance is stamped first, then the whole collection is validated in
                    ' one call so allowances can be checked against each other.
                    Case MovementTypes.Allowance
                        For Each EmployeeMovementAllowance As EmployeeMovementAllowance In EmployeeMovement.EmployeeMovementAllowances
                            EmployeeMovementAllowance.StartDate = EmployeeMovement.MovementDate
                        Next
                        ValidateInsertEmployeeMovementAllowance(Employee, EmployeeMovement.EmployeeMovementAllowances, CurrentPayrollMonth)

                    Case MovementTypes.Marital_state
                        EmployeeMovement.EmployeeMovementContractMaritalState.StartDate = EmployeeMovement.MovementDate
                        ValidateInsertEmployeeMovementContractMaritalState(Employee, EmployeeMovement.EmployeeMovementContractMaritalState, CurrentPayrollMonth)

                    Case MovementTypes.TicketEntitlement
                        ' The main entitlement may be Nothing; dependant entitlements are stamped
                        ' either way.
                        If EmployeeMovement.EmployeeMovementTicketEntitlement IsNot Nothing Then
                            EmployeeMovement.EmployeeMovementTicketEntitlement.StartDate = EmployeeMovement.MovementDate
                        End If
                        For Each EmployeeMovementDependantTicketEntitlement As EmployeeMovementDependantTicketEntitlement In EmployeeMovement.EmployeeMovementDependantTicketEntitlements
                            EmployeeMovementDependantTicketEntitlement.StartDate = EmployeeMovement.MovementDate
                        Next
                        If EmployeeMovement.EmployeeMovementTicketEntitlement IsNot Nothing Then
                            ValidateInsertEmployeeMovementTicketEntitlement(Employee, EmployeeMovement.EmployeeMovementTicketEntitlement, EmployeeMovement.EmployeeMovementDependantTicketEntitlements, CurrentPayrollMonth)
                        Else
                            ' Dependant entitlements alone: the movement date gets the same date checks.
                            ValidateEmployeeMovementStartDate(Employee, EmployeeMovement.MovementDate, CurrentPayrollMonth, Nothing)
                            ' The False flag here differs from the path above, where dependants
                            ' are validated through the main entitlement's validator.
                            ValidateEmployeeMovementDependantTicketEntitlement(Employee, EmployeeMovement.EmployeeMovementDependantTicketEntitlements, CurrentPayrollMonth, False)
                        End If

                    Case MovementTypes.BonusEligibility
                        ' Bonus eligibility and service charge follow the same pattern: stamp
                        ' StartDate with the movement date, then validate.
                        EmployeeMovement.EmployeeMovementBonusEligibility.StartDate = EmployeeMovement.MovementDate
                        ValidateInsertEmployeeMovementBonusEligibility(Employee, EmployeeMovement.EmployeeMovementBonusEligibility, CurrentPayrollMonth)

                    Case MovementTypes.ServiceCharge
                        EmployeeMovement.EmployeeMovementServiceCharge.StartDate = EmployeeMovement.MovementDate
                        ValidateInsertEmployeeMovementServiceCharges(Employee, EmployeeMovement.EmployeeMovementServiceCharge, CurrentPayrollMonth)

                End Select
            Next
        End Sub
#End Region

#Region "Update"
        ''' <summary>
        ''' Re-applies a movement's new values to the employee, one call per detail row. Increase,
        ''' Unit, Occupation, Grade and BonusEligibility use the sub-entity's StartDate;
        ''' Marital_state, TicketEntitlement and ServiceCharge use MovementDate; each allowance uses
        ''' its own StartDate.
        ''' </summary>
        Private Sub UpdateEmployeeMovementDetails(Employee As Employee, EmployeeMovement As EmployeeMovement, CurrentPayrollMonth As PayrollMonth, Commit As Boolean)
            For Each OMovementdetail As EmployeeMovementDetail In EmployeeMovement.EmployeeMovementDetails.ToList()
                Select Case OMovementdetail.MovementTypeID
                    Case MovementTypes.Increase
                        ' Reads EmployeeMovementIncreas directly, so an Increase detail requires
                        ' that sub-entity to be present.
                        UpdateEmployeeSalary(Employee, CurrentPayrollMonth, EmployeeMovement.EmployeeMovementIncreas.NewBasicSalary, EmployeeMovement.EmployeeMovementIncreas.StartDate, False)
                    Case MovementTypes.Unit
                        UpdateEmployeeUnitDetails(Employee, EmployeeMovement.EmployeeMovementUnit.StartDate, EmployeeMovement.EmployeeMovementUnit.NewUnitID, CurrentPayrollMonth, False)
                    Case MovementTypes.Occupation
                        UpdateEmployeeOccupationDetails(Employee, EmployeeMovement.EmployeeMovementOccupation.StartDate, EmployeeMovement.EmployeeMovementOccupation.NewOccupationCode, CurrentPayrollMonth, False)
                    Case MovementTypes.Grade
                        ' Both old and new grade codes are passed, together with the new
                        ' service-charge points and overtime settings that travel with a grade
                        ' change.
                        UpdateEmployeeGradeDetails(Employee, EmployeeMovement.EmployeeMovementGrade.StartDate, EmployeeMovement.EmployeeMovementGrade.NewGradeCode, EmployeeMovement.EmployeeMovementGrade.OldGradeCode, EmployeeMovement.EmployeeMovementGrade.NewSCPoints, EmployeeMovement.EmployeeMovementGrade.NewEligibleForOvertime, EmployeeMovement.EmployeeMovementGrade.NewOvertimeCompensationMethodID, CurrentPayrollMonth, False)
                    Case MovementTypes.Allowance
                        For Each EmployeeMovementAllowance As EmployeeMovementAllowance In EmployeeMovement.EmployeeMovementAllowances

                            ' The allowance is identified by the movement's EmployeeNumber rather
                            ' than the Employee object used by the other cases.
                            UpdateEmployeeAllowancesDetails(EmployeeMovementAllowance, EmployeeMovement.EmployeeNumber, EmployeeMovementAllowance.StartDate, CurrentPayrollMonth, False)
                        Next

                    Case MovementTypes.Marital_state
                        UpdateEmployeeMaritalStateDetails(Employee, EmployeeMovement.MovementDate, EmployeeMovement.EmployeeMovementContractMaritalState.NewContractMaritalStateCode, CurrentPayrollMonth, False)

                    Case MovementTypes.TicketEntitlement
                        ' Only the dependant updates below run when the movement carries no main
                        ' ticket entitlement.
                        If EmployeeMovement.EmployeeMovementTicketEntitlement IsNot Nothing Then
                            UpdateEmployeeTicketDetails(Employee, EmployeeMovement.MovementDate, EmployeeMovement.EmployeeMovementTicketEntitlement.NewTicketEntitlement, EmployeeMovement.EmployeeMovementTicketEntitlement.NewMonthsPerTicketEntitlement, EmployeeMovement.EmployeeMovementTicketEntitlement.NewTicketSectorCode, EmployeeMovement.EmployeeMovementTicketEntitlement.NewTicketClassCode, CurrentPayrollMonth, False)

                        End If
                        For Each EmployeeMovementDependantTicketEntitlement As EmployeeMovementDependantTicketEntitlement In EmployeeMovement.EmployeeMovementDependantTicketEntitlements

                            UpdateEmployeeDependantTicketDetails(EmployeeMovementDependantTicketEntitlement, EmployeeMovement.MovementDate, CurrentPayrollMonth, False)
                        Next
                    Case MovementTypes.BonusEligibility

                        UpdateEmployeeBonusEligibilitiesDetails(Employee, EmployeeMovement.EmployeeMovementBonusEligibility.StartDate, EmployeeMovement.EmployeeMovementBonusEligibility.NewEligibleForBonus, CurrentPayrollMonth, False)
                    Case MovementTypes.ServiceCharge
                        UpdateEmployeeServiceChargeDetails(Employee, EmployeeMovement.MovementDate, EmployeeMovement.EmployeeMovementServiceCharge.NewSCPoints, EmployeeMovement.EmployeeMovementServiceCharge.NewSCAmount, EmployeeMovement.EmployeeMovementServiceCharge.NewFixedSCAmount, CurrentPayrollMonth, False)
                End Select
            Next
            ' Saves with the caller's flag; UpdateEmployeeMovement passes False, so the employee
            ' changes are saved together with the movement update rather than on their own.
            Me.SaveChanges(Commit)
        End Sub
        ''' <summary>
        ''' Guards an update: the user must be allowed to transact for the employee, and only the
        ''' employee's latest movement may change, and only while it is unposted.
        ''' </summary>
        Private Sub ValidateUpdateEmployeeMovement(EmployeeMovement As EmployeeMovement, CurrentPayrollMonth As PayrollMonth, UserID As Integer)
            ValidateEmployeeHRTransaction(EmployeeMovement.ClusterCode, EmployeeMovement.PropertyCode, EmployeeMovement.EmployeeNumber, UserID)
            ' The condition fails if the movement is not the last one or if it is already posted;
            ' either case throws OnlyLastMovementCanBeUpdatedException.
            If Not (IsLastEmployeeMovement(EmployeeMovement) AndAlso (Not EmployeeMovement.Posted)) Then
                Throw New OnlyLastMovementCanBeUpdatedException
            End If

            ' Detail checks run only after the last-movement rule passes, so an older or posted
            ' movement is rejected before any detail is examined.
            ValidateUpdateEmployeeMovementDetails(EmployeeMovement, CurrentPayrollMonth)
        End Sub

#End Region

    End Class
End Namespace
