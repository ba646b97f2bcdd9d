' Applies career-movement changes to employee records, and maintains employee allowances and
' ticket accruals for the HR business class. Movement reads are built as composable IQueryable
' filters over the shared data context: first by cluster and property, then by employee, so
' callers can add conditions before the database is queried. Each Update...Details method changes
' the employee only when the movement's start date falls on or before the last date of the given
' payroll month, and passes the caller's Commit flag to SaveChanges. Allowance insert and update
' validate the entity first, then write through the allowance persistence class with Commit False,
' so a single SaveChanges(Commit) persists the whole change. Ticket accrual sums one-over-months
' fractions for the employee and for each dependant whose age group matches.
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views.HR
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Core

' IHR members on career movements (the details a posted movement changes), employee allowances and ticket accruals that the project's code calls; they follow the Bayan HR's operations of the same names, in Daltedex's types.
Namespace Daltedex.Business.HR
    Partial Public Class HR

    ''' <summary>
    ''' Returns True only when a new-hire workflow request exists for the employee and its state
    ''' code is A or I. A missing request, or any other state, gives False.
    ''' </summary>
    Public Function IsRucruitedEmployeeInApprovalCycle(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Boolean Implements IHR.IsRucruitedEmployeeInApprovalCycle
        Dim Request As WFRequest = GetNewHireRequestByEmployeeNumber(ClusterCode, PropertyCode, EmployeeNumber)
        If Request IsNot Nothing AndAlso (Request.RequestStateCode = "A" Or Request.RequestStateCode = "I") Then
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Rejects profile changes for an employee whose new-hire request is still in the approval
    ''' cycle, with RecruitedEmployeeCantBeModifiedException. This applies only in clusters where
    ''' recruitment is in use; in other clusters nothing is checked.
    ''' </summary>
    Private Sub EmployeeProfileCommonValidation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String)
        'Check if Recruitment is Loaded
        If IsRucruitmentUsed(ClusterCode) Then
            'Check if Employee is in Approval Cycle
            If IsRucruitedEmployeeInApprovalCycle(ClusterCode, PropertyCode, EmployeeNumber) Then
                Throw New RecruitedEmployeeCantBeModifiedException
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delete employee allowance
    ''' </summary>
    ''' <param name="ClusterCode">Cluster code</param>
    ''' <param name="PropertyCode">Property code</param>
    ''' <param name="EmployeeNumber">Employee number</param>
    ''' <param name="AllowanceCode">Allowance code</param>
    ''' <param name="Commit">commit to DB</param>
    ''' <param name="LoginEmployeePropertyCode">Login Employee Property Code</param>
    ''' <param name="LoginEmployeeNumber">Login Employee Number</param>
    Public Sub DeleteEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal Commit As Boolean, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) Implements IHR.DeleteEmployeeAllowance
        ' Forwards with ApplyValidation set to True, so interface callers always get the
        ' recruitment and payroll checks before the row is removed.
        DeleteEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, AllowanceCode, True, Commit, LoginEmployeePropertyCode, LoginEmployeeNumber)
    End Sub

    ''' <summary>
    ''' Delete employee allowance
    ''' </summary>
    ''' <param name="ClusterCode">Cluster code</param>
    ''' <param name="PropertyCode">Property code</param>
    ''' <param name="EmployeeNumber">Employee number</param>
    ''' <param name="AllowanceCode">Allowance code</param>
    ''' <param name="ApplyValidation">True to execute validations, False to not execute validations</param>
    ''' <param name="Commit">commit to DB</param>
    ''' <param name="LoginEmployeePropertyCode">Login employee property code</param>
    ''' <param name="LoginEmployeeNumber">Login employee number</param>
    Public Sub DeleteEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal ApplyValidation As Boolean, ByVal Commit As Boolean, Optional LoginEmployeePropertyCode As String = Nothing, Optional LoginEmployeeNumber As String = Nothing) Implements IHR.DeleteEmployeeAllowance

        'get EmployeeAllowance to be deleted
        Dim EmployeeAllowanceEntity As EmployeeAllowance = GetEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, AllowanceCode)

        ' A missing row is reported as an invalid AllowanceCode rather than being ignored, so
        ' deleting the same allowance twice fails on the second call.
        If EmployeeAllowanceEntity Is Nothing Then
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.AllowanceCode))
        End If

        'validate employee allowance delete
        ValidateEmployeeAllowanceDelete(EmployeeAllowanceEntity, ApplyValidation, LoginEmployeePropertyCode, LoginEmployeeNumber)

        'perform delete from DB
        DeleteEmployeeAllowanceEntity(EmployeeAllowanceEntity, Commit)
    End Sub

    ''' <summary>
    ''' Builds a detached allowance from the key fields, then lets SetEmployeeAllowanceEntityData
    ''' fill in the dates and the rounded amount. Nothing is added to the data context here.
    ''' </summary>
    Private Function InstantiateEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal AllowanceAmount As Decimal, ByVal StartDate As Date, ByVal EndDate As Date?) As EmployeeAllowance

        'instantiate entity and assign value from parameters
        Dim EmployeeAllowanceEntity As EmployeeAllowance = New EmployeeAllowance With {
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .EmployeeNumber = EmployeeNumber,
                .AllowanceCode = AllowanceCode
            }

        'set EmployeeAllowance entity data
        SetEmployeeAllowanceEntityData(EmployeeAllowanceEntity, AllowanceAmount, StartDate, EndDate)

        'return EmployeeAllowanceEntity
        Return EmployeeAllowanceEntity
    End Function

    ''' <summary>
    ''' Set Employee allowance entity data
    ''' </summary>
    ''' <param name="EmployeeAllowanceEntity">Employee allowance entity</param>
    ''' <param name="AllowanceAmount">Allowance amount</param>
    ''' <param name="StartDate">effective start date</param>
    ''' <param name="EndDate">end date</param>
    Private Sub SetEmployeeAllowanceEntityData(ByVal EmployeeAllowanceEntity As EmployeeAllowance, ByVal AllowanceAmount As Decimal, ByVal StartDate As Date, ByVal EndDate? As Date)
        ' The employee is found from the key already on the entity, so the cluster, property and
        ' employee number must be set before this call.
        Dim EmployeeEntity As Employee = GetEmployee(EmployeeAllowanceEntity.ClusterCode, EmployeeAllowanceEntity.PropertyCode, EmployeeAllowanceEntity.EmployeeNumber)

        ' The dates are assigned before the employee check, so they are set even when no employee
        ' is found.
        EmployeeAllowanceEntity.StartDate = StartDate
        EmployeeAllowanceEntity.EndDate = EndDate

        ' With no employee there is no currency to round by, so the amount keeps its previous
        ' value (zero on a new entity). ValidateEmployeeAllowanceEntity later rejects the missing
        ' employee.
        If EmployeeEntity Is Nothing Then Return

        ' Rounds to the employee's currency decimals, with halves going away from zero. For
        ' example, 10.125 with 2 decimals becomes 10.13, and -10.125 becomes -10.13.
        EmployeeAllowanceEntity.AllowanceAmount = Math.Round(AllowanceAmount, EmployeeEntity.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)
    End Sub

    ''' <summary>
    ''' Each of these writers creates a persistence object over the shared DataContext, so the
    ''' change joins whatever else is pending there. Commit is handed straight to the persistence
    ''' call.
    ''' </summary>
    Private Sub InsertEmployeeAllowanceEntity(ByVal EmployeeAllowanceEntity As EmployeeAllowance, ByVal Commit As Boolean)

        Dim Dbcxt As EmployeeAllowancePrst = New EmployeeAllowancePrst(DataContext)

        Dbcxt.Insert(EmployeeAllowanceEntity, Commit)
    End Sub

    Private Sub UpdateEmployeeAllowanceEntity(ByVal EmployeeAllowanceEntity As EmployeeAllowance, ByVal Commit As Boolean)

        Dim Dbcxt As EmployeeAllowancePrst = New EmployeeAllowancePrst(DataContext)

        Dbcxt.Update(EmployeeAllowanceEntity, Commit)
    End Sub

    ''' <summary>
    ''' DeleteEmployeeAllowance passes its own Commit through here, so a Commit of True saves the
    ''' delete at once instead of through SaveChanges.
    ''' </summary>
    Private Sub DeleteEmployeeAllowanceEntity(ByVal EmployeeAllowanceEntity As EmployeeAllowance, ByVal Commit As Boolean)

        Dim Dbcxt As EmployeeAllowancePrst = New EmployeeAllowancePrst(DataContext)

        Dbcxt.Delete(EmployeeAllowanceEntity, Commit)
    End Sub

    ''' <summary>
    ''' Runs the field and rule checks first. Then it rejects a second allowance with the same
    ''' cluster, property, employee and allowance code, raising DuplicateKeyException on
    ''' AllowanceCode.
    ''' </summary>
    Private Sub ValidateEmployeeAllowanceInsert(ByVal EmployeeAllowance As EmployeeAllowance, ByVal ApplyValidation As Boolean, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)

        ValidateEmployeeAllowanceEntity(EmployeeAllowance, ApplyValidation, LoginEmployeePropertyCode, LoginEmployeeNumber)

        Dim _EmployeeAllowance As EmployeeAllowance = _
                GetEmployeeAllowance(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, _
                                     EmployeeAllowance.EmployeeNumber, EmployeeAllowance.AllowanceCode)

        If _EmployeeAllowance IsNot Nothing Then
            Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.AllowanceCode))
        End If
    End Sub

    ''' <summary>
    ''' Validate employee allowance entity
    ''' </summary>
    ''' <param name="EmployeeAllowance">Employee allowance entity</param>
    Private Sub ValidateEmployeeAllowanceEntity(ByVal EmployeeAllowance As EmployeeAllowance, ByVal ApplyValidation As Boolean, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)

        'this is used to execute validations. validations are rejected when validation is not applied for delete for example.
        If ApplyValidation Then
            'Common profile validations
            EmployeeProfileCommonValidation(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber)

            ' The payroll-impact check uses the login employee's property and number. When
            ' ApplyValidation is False, neither this check nor the recruitment check runs; only
            ' the blocked-employee check in the other branch does.
            ValidateEmployeeProfileDetailsAffectPayroll(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber, LoginEmployeePropertyCode, LoginEmployeeNumber)
        Else
            'employee is blocked?
            If GetST().EmployeeIsBlocked(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber) Then
                Throw New EmployeeIsBlockedException()
            End If
        End If

        'cluster code required field
        If String.IsNullOrEmpty(EmployeeAllowance.ClusterCode) Then
            ' Key fields are checked in the order cluster, property, employee number, allowance
            ' code, and the first blank one is the one reported.
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.ClusterCode))
        End If

        'property code required field
        If String.IsNullOrEmpty(EmployeeAllowance.PropertyCode) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.PropertyCode))
        End If

        'employee number code required field
        If String.IsNullOrEmpty(EmployeeAllowance.EmployeeNumber) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.EmployeeNumber))
        End If

        'allowance code required field
        If String.IsNullOrEmpty(EmployeeAllowance.AllowanceCode) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.AllowanceCode))
        End If

        'get employee entity
        Dim EmpDetails As Employee = GetEmployee(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber)

        'start date required field
        If EmployeeAllowance.StartDate = Date.MinValue Then
            ' Date.MinValue is the default value of a Date, so a start date that was never set is
            ' reported as a missing required field.
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date)(Function(T) T.StartDate))
        End If

        If EmpDetails Is Nothing Then
            ' This check comes after the start-date check, so a missing start date is reported
            ' before an unknown employee.
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, String)(Function(T) T.EmployeeNumber))
        End If

        'start date must be greater than or equal employee start date
        If EmployeeAllowance.StartDate < EmpDetails.StartDate Then
            ' The allowance may not start before the employee's own start date; starting on the
            ' same day is allowed.
            Throw New EmployeeAllowanceStartDateLessThanEmployeeStartDateException
        End If

        'if termination date is not null, then start date must be less than or equal to termination date 
        If EmpDetails.TerminationDate IsNot Nothing AndAlso _
            EmployeeAllowance.StartDate > EmpDetails.TerminationDate Then

            ' Applies only when a termination date is set. A start on the termination day itself
            ' passes.
            Throw New EmployeeAllowanceDateGreaterThanEmployeeTerminationDateException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date)(Function(T) T.StartDate))
        End If

        'if termination date is not null and the end date is not null, then end date must be less than or equal to termination date
        If EmployeeAllowance.EndDate IsNot Nothing AndAlso _
           EmployeeAllowance.EndDate > EmpDetails.TerminationDate AndAlso _
           EmpDetails.TerminationDate IsNot Nothing Then

            ' Throws only when both the end date and the termination date are set and the end date
            ' is later. If either is Nothing, the lifted comparison yields Nothing, and the If
            ' treats that as false.
            Throw New EmployeeAllowanceDateGreaterThanEmployeeTerminationDateException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date?)(Function(T) T.EndDate))
        End If
        
        'check that the end date not equal to min value (01-01-0001)
        If EmployeeAllowance.EndDate IsNot Nothing AndAlso _
           EmployeeAllowance.EndDate = Date.MinValue Then

            ' An end date holding Date.MinValue is treated as invalid, not as "no end date".
            ' Callers must pass Nothing for an open-ended allowance.
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date?)(Function(T) T.EndDate))
        End If

        'end date must be greater than or equal to start date
        If EmployeeAllowance.EndDate IsNot Nothing AndAlso _
          EmployeeAllowance.EndDate < EmployeeAllowance.StartDate Then
            ' An end date equal to the start date is accepted.
            Throw New EndDateLessThanStartDateException()
        End If

        'allowance amount
        If EmployeeAllowance.AllowanceAmount <= 0 Then
            ' Zero and negative amounts are both rejected here, whereas ValidateEmployeeAllowance
            ' only rejects negative amounts.
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, Decimal)(Function(T) T.AllowanceAmount))
        End If

        'get current payroll month
        Dim CurPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode)

        'check if employee is blocked
        If GetST().EmployeeIsBlocked(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber) Then
            ' This blocked-employee check runs in both validation modes.
            Throw New EmployeeIsBlockedException()
        End If
    End Sub

    ''' <summary>
    ''' Validate employee allowance deletion
    ''' </summary>
    ''' <param name="EmployeeAllowance">Employee allowance</param>
    ''' <param name="ApplyValidation">True to execute validations, False to not execute validations</param>
    ''' <param name="LoginEmployeePropertyCode">Login employee property code</param>
    ''' <param name="LoginEmployeeNumber">Login employee number</param>
    Private Sub ValidateEmployeeAllowanceDelete(ByVal EmployeeAllowance As EmployeeAllowance,
                                                ByVal ApplyValidation As Boolean,
                                                Optional LoginEmployeePropertyCode As String = Nothing,
                                                Optional LoginEmployeeNumber As String = Nothing)

        ' With ApplyValidation False, the delete goes ahead without any check.
        If ApplyValidation Then
            'Common profile validations
            EmployeeProfileCommonValidation(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber)

            ValidateEmployeeProfileDetailsAffectPayroll(EmployeeAllowance.ClusterCode, EmployeeAllowance.PropertyCode, EmployeeAllowance.EmployeeNumber, LoginEmployeePropertyCode, LoginEmployeeNumber)
        End If
    End Sub

    Public Function GetEmployeeMovementsByPropertyCode(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmployeeMovement) Implements IHR.GetEmployeeMovementsByPropertyCode
      ' The set is queried, not loaded; the Where is turned into SQL only when the result is
      ' enumerated.
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = DataContext.Set(Of EmployeeMovement)()
      Return EmployeeMovements.Where(Function(Movement) Movement.ClusterCode = ClusterCode AndAlso Movement.PropertyCode = PropertyCode)
    End Function

    Public Function GetEmployeeMovements(ByVal ClusterCode As String, ByVal PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeMovement) Implements IHR.GetEmployeeMovements
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetEmployeeMovementsByPropertyCode(ClusterCode, PropertyCode)
      ' Builds on the property filter, so the cluster, property and employee conditions run as one
      ' query.
      Return EmployeeMovements.Where(Function(EM) EM.EmployeeNumber = EmployeeNumber)
    End Function

    Public Function GetEmployeeMovementIncreases(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeMovementIncreas) Implements IHR.GetEmployeeMovementIncreases
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetEmployeeMovements(ClusterCode, PropertyCode, EmployeeNumber)
      ' Projects each movement of the employee to its related increase record.
      Return EmployeeMovements.Select(Function(Movement) Movement.EmployeeMovementIncreas)
    End Function

    Public Function GetLastEmployeeAdminUnit(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As AdminUnit Implements IHR.GetLastEmployeeAdminUnit
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetEmployeeMovements(ClusterCode, Propertycode, EmployeeNumber)
      ' Only movements that changed the admin unit are considered, and the one with the latest
      ' unit start date wins.
      Dim EmployeeLastAdminUnitMovement As EmployeeMovement = EmployeeMovements.Where(Function(Movement) Movement.EmployeeMovementUnit IsNot Nothing).OrderByDescending(Function(Movement) Movement.EmployeeMovementUnit.StartDate).FirstOrDefault()
      If EmployeeLastAdminUnitMovement IsNot Nothing Then Return EmployeeLastAdminUnitMovement.EmployeeMovementUnit.NewAdminUnit
      ' With no unit movement, the method falls back to the admin unit of the employee's current
      ' unit occupation.
      Dim Employee As Employee = GetEmployee(ClusterCode, Propertycode, EmployeeNumber)
      Return Employee.UnitOccupation.AdminUnit
    End Function

    Public Function GetLastEmployeeOccupation(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As Occupation Implements IHR.GetLastEmployeeOccupation
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetEmployeeMovements(ClusterCode, Propertycode, EmployeeNumber)
      ' Follows the same pattern as the admin unit lookup: the latest occupation movement by start
      ' date wins, otherwise the employee's current occupation is returned.
      Dim EmployeeLastOccupationMovement As EmployeeMovement = EmployeeMovements.Where(Function(Movement) Movement.EmployeeMovementOccupation IsNot Nothing).OrderByDescending(Function(Movement) Movement.EmployeeMovementOccupation.StartDate).FirstOrDefault()
      If EmployeeLastOccupationMovement IsNot Nothing Then Return EmployeeLastOccupationMovement.EmployeeMovementOccupation.NewOccupation
      Dim Employee As Employee = GetEmployee(ClusterCode, Propertycode, EmployeeNumber)
      Return Employee.UnitOccupation.Occupation
    End Function

    Public Function GetLastEmployeeGrade(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As Grade Implements IHR.GetLastEmployeeGrade
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetEmployeeMovements(ClusterCode, Propertycode, EmployeeNumber)
      ' Follows the same pattern for grades: the latest grade movement by start date wins,
      ' otherwise the grade of the employee's current occupation grade is returned.
      Dim EmployeeLastGradeMovement As EmployeeMovement = EmployeeMovements.Where(Function(Movement) Movement.EmployeeMovementGrade IsNot Nothing).OrderByDescending(Function(Movement) Movement.EmployeeMovementGrade.StartDate).FirstOrDefault()
      If EmployeeLastGradeMovement IsNot Nothing Then Return EmployeeLastGradeMovement.EmployeeMovementGrade.NewGrade
      Dim Employee As Employee = GetEmployee(ClusterCode, Propertycode, EmployeeNumber)
      Return Employee.OccupationGrade.Grade
    End Function

        ''' <summary>
        ''' A movement dated after the payroll month's last date leaves UnitID unchanged; for
        ''' example, a start date one day after PayrollMonth.LastDate has no effect. Here
        ''' SaveChanges sits inside the date check, so in that case nothing is saved.
        ''' </summary>
        Public Sub UpdateEmployeeUnitDetails(Employee As Employee, StartDate As DateTime, NewUnitID As Integer, PayrollMonth As PayrollMonth, Commit As Boolean) Implements IHR.UpdateEmployeeUnitDetails

            If StartDate <= PayrollMonth.LastDate Then

                Employee.UnitID = NewUnitID

                Me.SaveChanges(Commit)

            End If

        End Sub

        Public Sub UpdateEmployeeOccupationDetails(Employee As Employee, StartDate As DateTime, NewOccupationCode As String, PayrollMonth As PayrollMonth, Commit As Boolean) Implements IHR.UpdateEmployeeOccupationDetails

            ' The date check guards only the assignment. SaveChanges still runs afterwards and
            ' persists anything else pending in the shared context.
            If StartDate <= PayrollMonth.LastDate Then
                Employee.OccupationCode = NewOccupationCode
            End If

            Me.SaveChanges(Commit)

        End Sub

        Public Sub UpdateEmployeeGradeDetails(Employee As Employee, StartDate As DateTime, NewGradeCode As String, OldGradeCode As String, NewServiceChargePoints As Decimal?,
                                              NewEligibleForOvertime As Boolean?, NewOvertimeCompensationMethodID As Integer?, CurrentPayrollMonth As PayrollMonth, Commit As Boolean) Implements IHR.UpdateEmployeeGradeDetails

            ' The service-charge setup is read before the date check and is used only when the
            ' grade is actually applied.
            Dim ServiceChargeSetup As ServiceChargeSetup = Me.GetST().GetServiceChargeSetup(Employee.ClusterCode, Employee.PropertyCode)

            If StartDate <= CurrentPayrollMonth.LastDate Then


                Employee.GradeCode = NewGradeCode

                Dim NewGrade As Grade = Me.GetST().GetGrade(Employee.ClusterCode, Employee.PropertyCode, NewGradeCode)

                ' Points are copied from the new grade only when the property uses service charge,
                ' the grade defines points, and movement type 10 of the cluster is not marked
                ' Used.
                If ServiceChargeSetup.UseServiceCharge AndAlso (NewGrade.SCPoints IsNot Nothing AndAlso Not GetMovementType(Employee.ClusterCode, 10).Used) Then

                    Employee.SCPoints = NewGrade.SCPoints

                End If


                ' The old grade is loaded only to compare its level code with the new grade's.
                Dim OldGrade As Grade = Me.GetST().GetGrade(Employee.ClusterCode, Employee.PropertyCode, OldGradeCode)

                ' The level start date moves to the movement start only when the level changes. A
                ' grade change within the same level keeps the earlier level start date.
                If OldGrade.LevelCode <> NewGrade.LevelCode Then
                    Employee.LevelStartDate = StartDate
                End If


                ' The overtime flag and compensation method are set together, so the method may
                ' become Nothing along with the flag. Neither changes when NewEligibleForOvertime
                ' is Nothing or when movement type 11 of the cluster is marked Used.
                If NewEligibleForOvertime IsNot Nothing AndAlso Not GetMovementType(Employee.ClusterCode, 11).Used Then
                    Employee.EligibleForOvertime = NewEligibleForOvertime
                    Employee.OvertimeCompensationMethodID = NewOvertimeCompensationMethodID
                End If


            End If

            Me.SaveChanges(Commit)

        End Sub

        Public Sub UpdateEmployeeAllowancesDetails(ByRef EmployeeMovementAllowance As EmployeeMovementAllowance, EmployeeNumber As String, _
                                                   StartDate As DateTime, PayrollMonth As PayrollMonth, Commit As Boolean) Implements IHR.UpdateEmployeeAllowancesDetails

            Dim Employee As Employee = Me.GetEmployee(EmployeeMovementAllowance.ClusterCode, EmployeeMovementAllowance.PropertyCode, EmployeeNumber)

            If StartDate <= PayrollMonth.LastDate Then

                Dim EmployeeAllowance As EmployeeAllowance = _
                    Me.GetEmployeeAllowance(EmployeeMovementAllowance.ClusterCode, EmployeeMovementAllowance.PropertyCode, _
                                            EmployeeNumber, EmployeeMovementAllowance.AllowanceCode)

                If EmployeeAllowance IsNot Nothing Then

                    ' An existing allowance takes the movement's new amount as it stands, without
                    ' currency rounding.
                    EmployeeAllowance.AllowanceAmount = EmployeeMovementAllowance.NewAllowanceAmount

                    ' An old amount of Nothing or 0 means the allowance was not paying before. It
                    ' then restarts on the movement date with no end date; otherwise its original
                    ' dates are kept.
                    If EmployeeMovementAllowance.OldAllowanceAmount.GetValueOrDefault() = 0 Then

                        EmployeeAllowance.StartDate = StartDate
                        EmployeeAllowance.EndDate = Nothing

                    End If

                    ' Goes through the public two-argument update, which runs
                    ' ValidateEmployeeAllowance before writing.
                    Me.UpdateEmployeeAllowance(EmployeeAllowance, Commit)

                Else

                    ' A new row takes its start date from the movement allowance record itself,
                    ' not from the StartDate parameter.
                    EmployeeAllowance = New EmployeeAllowance With {
                        .ClusterCode = EmployeeMovementAllowance.ClusterCode,
                        .PropertyCode = EmployeeMovementAllowance.PropertyCode,
                        .AllowanceCode = EmployeeMovementAllowance.AllowanceCode,
                        .EmployeeNumber = EmployeeNumber,
                        .AllowanceAmount = EmployeeMovementAllowance.NewAllowanceAmount,
                        .StartDate = EmployeeMovementAllowance.StartDate,
                        .EndDate = Nothing
                    }

                    ' The insert is checked by ValidateEmployeeAllowance, where a zero amount
                    ' passes and only negative amounts fail.
                    Me.InsertEmployeeAllowance(EmployeeAllowance, Commit)

                End If

            End If

            Me.SaveChanges(Commit)

        End Sub

        Public Sub UpdateEmployeeBonusEligibilitiesDetails(Employee As Employee, StartDate As DateTime, NewEligibleForBonus As Boolean, PayrollMonth As PayrollMonth, Commit As Boolean) Implements IHR.UpdateEmployeeBonusEligibilitiesDetails

            If StartDate <= PayrollMonth.LastDate Then
                Employee.EligibleForBonus = NewEligibleForBonus
            End If

            Me.SaveChanges(Commit)

        End Sub

        Public Sub UpdateEmployeeMaritalStateDetails(Employee As Employee, StartDate As DateTime, NewMaritalStateCode As String, PayrollMonth As PayrollMonth, Commit As Boolean) Implements IHR.UpdateEmployeeMaritalStateDetails

            If StartDate <= PayrollMonth.LastDate Then
                Employee.ContractMaritalStateCode = NewMaritalStateCode
            End If

            Me.SaveChanges(Commit)

        End Sub

        Public Sub UpdateEmployeeTicketDetails(Employee As Employee, StartDate As DateTime, NewTicketEntitlement As Boolean, NewMonthsPerTicketEntitlement As Integer?,
                                               NewTicketSectorCode As String, NewTicketClassCode As String, PayrollMonth As PayrollMonth, Commit As Boolean) Implements IHR.UpdateEmployeeTicketDetails

            If StartDate <= PayrollMonth.LastDate Then
                Employee.TicketEntitlement = NewTicketEntitlement
                Employee.MonthsPerTicketEntitlement = NewMonthsPerTicketEntitlement
                Employee.TicketSectorCode = NewTicketSectorCode
                Employee.TicketClassCode = NewTicketClassCode
            End If

            Me.SaveChanges(Commit)

        End Sub

        Public Sub UpdateEmployeeDependantTicketDetails(EmployeeMovementDependantTicketEntitlements As EmployeeMovementDependantTicketEntitlement,
                                                        StartDate As DateTime, PayrollMonth As PayrollMonth, Commit As Boolean) Implements IHR.UpdateEmployeeDependantTicketDetails

            If StartDate <= PayrollMonth.LastDate Then

                Dim EmployeeDependantPrst As New EmployeeDependantPrst(Me.DataContext)
                ' The dependant is looked up by cluster, property, employee number and dependant
                ' number taken from the movement record.
                Dim EmployeeDependant As EmployeeDependant = Me.GetEmployeeDependant(EmployeeMovementDependantTicketEntitlements.ClusterCode, EmployeeMovementDependantTicketEntitlements.PropertyCode, _
                                                                                     EmployeeMovementDependantTicketEntitlements.EmployeeNumber, EmployeeMovementDependantTicketEntitlements.DependantNumber)

                ' Only the dependant's months per ticket entitlement changes; other dependant
                ' fields stay as they are.
                EmployeeDependant.MonthsPerTicketEntitlement = EmployeeMovementDependantTicketEntitlements.NewMonthsPerTicketEntitlement

                ' The dependant is written through its own persistence class with Commit, and
                ' SaveChanges(Commit) then runs below as well.
                EmployeeDependantPrst.Update(EmployeeDependant, Commit)


            End If

            Me.SaveChanges(Commit)

        End Sub

        Public Sub UpdateEmployeeServiceChargeDetails(Employee As Employee, StartDate As DateTime, NewServiceChargePoints As Decimal,
                                                      NewServiceChargeAmount As Decimal?, NewFixedServiceChargeAmount As Boolean, PayrollMonth As PayrollMonth, Commit As Boolean) Implements IHR.UpdateEmployeeServiceChargeDetails

            Dim ServiceChargeSetup As ServiceChargeSetup = Me.GetST().GetServiceChargeSetup(Employee.ClusterCode, Employee.PropertyCode)

            If StartDate <= PayrollMonth.LastDate Then

                ' The service-charge fields change only when the property uses service charge. The
                ' amount can be set to Nothing along with the points and the fixed flag.
                If ServiceChargeSetup.UseServiceCharge Then

                    Employee.SCPoints = NewServiceChargePoints
                    Employee.FixedSCAmount = NewFixedServiceChargeAmount
                    Employee.SCAmount = NewServiceChargeAmount

                End If

            End If

            Me.SaveChanges(Commit)

        End Sub

        Public Sub UpdateEmployeeOvertimeEligibiltyDetails(Employee As Employee, StartDate As DateTime,
                                                           NewOvertimeEligibity As Boolean, NewOvertimeCompensationMethodID As Integer?,
                                                           PayrollMonth As PayrollMonth, Commit As Boolean) Implements IHR.UpdateEmployeeOvertimeEligibiltyDetails

            If StartDate <= PayrollMonth.LastDate Then

                ' The flag and the compensation method are always replaced together when the
                ' movement falls within the payroll month.
                Employee.EligibleForOvertime = NewOvertimeEligibity
                Employee.OvertimeCompensationMethodID = NewOvertimeCompensationMethodID

            End If

            Me.SaveChanges(Commit)

        End Sub

        ''' <summary>
        ''' Returns the ticket fraction accrued for one month in one age group. It adds 1/months for
        ''' the employee and for each dependant whose age on AccrualDate falls in AgeGroupCode. It
        ''' throws when the employee has no ticket entitlement, even if dependants have one.
        ''' </summary>
        Public Function GetEmployeeTicketAccrualByDate(ByVal Employee As Entities.Employee, ByVal AgeGroupCode As String, ByVal AccrualDate As Date) As Decimal Implements IHR.GetEmployeeTicketAccrualByDate
            If Not Employee.TicketEntitlement Then
                Throw New Entities.Extensions.EmployeeIsNotEntitledForTicketsException()
            End If

            Dim Age As Decimal
            Dim AgeGroup As AgeGroup
            Dim Accrual As Decimal = 0

            ' An employee with zero months per ticket accrues nothing personally, but dependants
            ' are still counted.
            If Employee.MonthsPerTicketEntitlement > 0 Then
                ' Age in years is the day count divided by 365, ignoring leap days. For example,
                ' 3653 days gives about 10.008.
                Age = DateDiff(DateInterval.Day, Employee.BirthDate, AccrualDate) / 365
                AgeGroup = GetAgeGroupByAgeLimit(Employee.ClusterCode, Employee.PropertyCode, Age)

                If AgeGroup IsNot Nothing AndAlso AgeGroup.AgeGroupCode = AgeGroupCode Then
                    ' For example, 24 months gives 1/24 rounded to 9 decimals, which is
                    ' 0.041666667.
                    Accrual = Math.Round(1 / CType(Employee.MonthsPerTicketEntitlement, Double), 9, MidpointRounding.AwayFromZero)
                End If
            End If

            ' Dependants with zero months per ticket are skipped, which also avoids dividing by
            ' zero.
            For Each Dependant In Employee.EmployeeDependants.Where(Function(E) E.MonthsPerTicketEntitlement > 0)
                Age = DateDiff(DateInterval.Day, Dependant.BirthDate, AccrualDate) / 365
                AgeGroup = GetAgeGroupByAgeLimit(Employee.ClusterCode, Employee.PropertyCode, Age)

                If AgeGroup IsNot Nothing AndAlso AgeGroup.AgeGroupCode = AgeGroupCode Then
                    ' Fractions add across people. An employee and two dependants, all on 24
                    ' months and in the group, give 3 × 0.041666667 = 0.125000001.
                    Accrual += Math.Round(1 / CType(Dependant.MonthsPerTicketEntitlement, Double), 9, MidpointRounding.AwayFromZero)
                End If
            Next

            Return Accrual
        End Function

        Private Function GetAgeGroupByAgeLimit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Age As Decimal) As AgeGroup
            ' Picks the age group with the smallest AgeLimit that is at least the age. With limits
            ' 2, 12 and 99, an age of 10.008 maps to the group with limit 12. An age above every
            ' limit gives Nothing, so that person adds nothing.
            Return (From A In GetST().GetAgeGroups(ClusterCode, PropertyCode) Where A.AgeLimit >= Age Order By A.AgeLimit Take 1).SingleOrDefault
        End Function

        Public Function GetEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String) As EmployeeAllowance
            Dim BC As New EmployeeAllowancePrst(DataContext)
            Dim RS As IQueryable(Of EmployeeAllowance)

            RS = BC.GetAll.Where(Function(EA) EA.ClusterCode = ClusterCode AndAlso EA.PropertyCode = PropertyCode AndAlso EA.EmployeeNumber = EmployeeNumber AndAlso EA.AllowanceCode = AllowanceCode)
            ' SingleOrDefault returns Nothing when there is no match and throws when more than one
            ' row shares the four key fields.
            Return RS.SingleOrDefault
        End Function

        Public Sub InsertEmployeeAllowance(pmEmployeeAllowance As EmployeeAllowance, Commit As Boolean)
            ' Checks payroll month, employee state, dates and amount before inserting. The insert
            ' then honours Commit directly.
            ValidateEmployeeAllowance(Constants.TransTypeEnum.Add, pmEmployeeAllowance)

            Dim BC As New EmployeeAllowancePrst(DataContext)
            BC.Insert(pmEmployeeAllowance, Commit)
        End Sub

        Public Sub UpdateEmployeeAllowance(pmEmployeeAllowance As EmployeeAllowance, Commit As Boolean)
            ValidateEmployeeAllowance(Constants.TransTypeEnum.Update, pmEmployeeAllowance)
            Dim BC As New EmployeeAllowancePrst(DataContext)
            BC.Update(pmEmployeeAllowance, Commit)
        End Sub

        ''' <summary>
        ''' The movement type of the cluster (movement types are set up per cluster).
        ''' </summary>
        Private Function GetMovementType(ClusterCode As String, MovementTypeID As Integer) As MovementType
            ' SingleOrDefault returns Nothing when the cluster has no movement type with this ID
            ' and throws when it has more than one.
            Return DataContext.Set(Of MovementType)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.MovementTypeID = MovementTypeID).SingleOrDefault
        End Function

        Private Sub ValidateEmployeeAllowance(pmTransType As Constants.TransTypeEnum, pmEmployeeAllowance As EmployeeAllowance)
            ValidateChangeEmployeeAllowancesUsingCareerMovements(pmEmployeeAllowance.ClusterCode, pmEmployeeAllowance.PropertyCode)
            ' A first payroll month is required; without one, the allowance start date is reported
            ' as invalid.
            Dim PM = GetST().GetFirstPayrollMonth(pmEmployeeAllowance.ClusterCode, pmEmployeeAllowance.PropertyCode)
            Dim EMP As Employee
            Dim FD As Date
            If PM Is Nothing Then Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date)(Function(T) T.StartDate))
            EMP = GetEmployee(pmEmployeeAllowance.ClusterCode, pmEmployeeAllowance.PropertyCode, pmEmployeeAllowance.EmployeeNumber)
            ' A missing or archived employee is reported as a missing Employee field, with the
            ' property name taken from EmployeeDependant.
            If EMP Is Nothing Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDependant, Employee)(Function(T) T.Employee))
            If EMP.Archived Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDependant, Employee)(Function(T) T.Employee))
            ' FD is the later of the first payroll month's first date and the employee's start
            ' date. For an employee who joins ten days into that month, the earliest allowed
            ' allowance start is the join date.
            If PM.FirstDate < EMP.StartDate Then FD = EMP.StartDate Else FD = PM.FirstDate
            ' Comparing a Date with Nothing compares it with Date.MinValue, so an unset start date
            ' fails here.
            If pmEmployeeAllowance.StartDate = Nothing Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date)(Function(T) T.StartDate))
            If pmEmployeeAllowance.StartDate < FD Then Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date)(Function(T) T.StartDate))
            ' When EndDate is Nothing, the lifted comparison yields Nothing and the condition is
            ' false, so an open-ended allowance skips the order check.
            If pmEmployeeAllowance.EndDate <> New Date AndAlso pmEmployeeAllowance.StartDate > pmEmployeeAllowance.EndDate Then Throw New EndDateLessThanStartDateException()
            ' Zero passes this check; only negative amounts are rejected.
            If pmEmployeeAllowance.AllowanceAmount < 0 Then Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, Decimal)(Function(T) T.AllowanceAmount))

        End Sub

        Private Sub ValidateDeleteEmployeeAllowance(pmEmployeeAllowance As EmployeeAllowance)
            ValidateChangeEmployeeAllowancesUsingCareerMovements(pmEmployeeAllowance.ClusterCode, pmEmployeeAllowance.PropertyCode)
        End Sub

        Private Sub ValidateChangeEmployeeAllowancesUsingCareerMovements(pmClusterCode As String, pmPropertyCode As String)
        End Sub

        Public Sub InsertEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, AllowanceAmount As Decimal, StartDate As Date, EndDate As Date?, Commit As Boolean, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) Implements IHR.InsertEmployeeAllowance
            ' Forwards with ApplyValidation set to True, so interface callers always get the
            ' recruitment and payroll checks.
            InsertEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, AllowanceCode, AllowanceAmount, StartDate, EndDate, True, Commit, LoginEmployeePropertyCode, LoginEmployeeNumber)
        End Sub

        Public Sub InsertEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, AllowanceAmount As Decimal, StartDate As Date, EndDate As Date?, ApplyValidation As Boolean, Commit As Boolean, Optional LoginEmployeePropertyCode As String = Nothing, Optional LoginEmployeeNumber As String = Nothing) Implements IHR.InsertEmployeeAllowance
            ' The amount is rounded when the entity is built, before validation, so the amount
            ' check sees the rounded value. For example, 0.004 with 2 currency decimals rounds to
            ' 0 and is then rejected.
            Dim ES As EmployeeAllowance = InstantiateEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, AllowanceCode, AllowanceAmount, StartDate, EndDate)
            ValidateEmployeeAllowanceInsert(ES, ApplyValidation, LoginEmployeePropertyCode, LoginEmployeeNumber)
            ' The insert is staged with Commit False, and the SaveChanges below decides whether it
            ' is committed.
            InsertEmployeeAllowanceEntity(ES, False)
            SaveChanges(Commit)
        End Sub

        Public Sub UpdateEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, StartDate As Date, EndDate As Date?, AllowanceAmount As Decimal, OriginalAllowanceCode As String, Commit As Boolean, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) Implements IHR.UpdateEmployeeAllowance
            ' Forwards with ApplyValidation set to True.
            UpdateEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, AllowanceCode, StartDate, EndDate, AllowanceAmount, OriginalAllowanceCode, True, Commit, LoginEmployeePropertyCode, LoginEmployeeNumber)
        End Sub

        Public Sub UpdateEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, StartDate As Date, EndDate As Date?, AllowanceAmount As Decimal, OriginalAllowanceCode As String, ApplyValidation As Boolean, Commit As Boolean, Optional LoginEmployeePropertyCode As String = Nothing, Optional LoginEmployeeNumber As String = Nothing) Implements IHR.UpdateEmployeeAllowance
            Dim ES As EmployeeAllowance
            ' The row is loaded by the original code, because the allowance code is part of the
            ' key and may be changing.
            ES = GetEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, OriginalAllowanceCode)

            ' A changed code replaces the row: the old one is deleted and a new one inserted, both
            ' with Commit False, so the single SaveChanges below persists them together. The
            ' insert's duplicate check runs against the new code.
            If OriginalAllowanceCode <> AllowanceCode Then
                DeleteEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, OriginalAllowanceCode, ApplyValidation, False, LoginEmployeePropertyCode, LoginEmployeeNumber)
                InsertEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, AllowanceCode, AllowanceAmount, StartDate, EndDate, ApplyValidation, False, LoginEmployeePropertyCode, LoginEmployeeNumber)
            Else
                ' With the same code, the tracked entity is changed in place, re-rounded and
                ' validated, then marked for update.
                SetEmployeeAllowanceEntityData(ES, AllowanceAmount, StartDate, EndDate)
                ValidateEmployeeAllowanceEntity(ES, ApplyValidation, LoginEmployeePropertyCode, LoginEmployeeNumber)
                UpdateEmployeeAllowanceEntity(ES, False)
            End If
            SaveChanges(Commit)
        End Sub

    End Class
End Namespace
