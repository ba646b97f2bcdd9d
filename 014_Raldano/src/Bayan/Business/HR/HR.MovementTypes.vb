' Reads employee movements to find the latest value of a setting, lists the movement types a user
' may pick, and applies a movement's new values to the employee and related rows. Each lookup
' orders movements by StartDate descending and takes the first match, and falls back to the
' employee's own fields when no movement carries that setting. Each apply method copies values
' only when StartDate is on or before the LastDate of the given payroll month, so a later-dated
' movement leaves the employee unchanged. The methods take a Commit flag and pass it to
' SaveChanges, which lets several writes finish in one call. InsertEmployeeMovement runs these
' steps in a fixed order: load, validate, insert, apply details, save.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.TK.SearchOptions
Imports Raldano.Bayan.Entities.Extensions.SearchOptions.HR
Imports EntityUtility = Raldano.Bayan.Business.HR.Entity
Imports EmployeeMovementHistoryView = Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeMovementHistory

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements Interfaces.HR.IHR


#Region "Is Eligibility For Employee"


        ''' <summary>
        ''' Keeps only movements that have a bonus eligibility record and returns
        ''' NewEligibleForBonus from the one with the latest StartDate. No date is compared with
        ''' today, so the newest record wins even if its StartDate is still ahead. For example,
        ''' records starting in January (True) and March (False) give False.
        ''' </summary>
        Public Function GetLastEmployeeEligibilityForBonus(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As Boolean Implements Interfaces.HR.IHR.GetLastEmployeeEligibilityForBonus

            Dim LastEmployeeMovementBonus As EmployeeMovement = _
                GetEmployeeMovements(ClusterCode, Propertycode, EmployeeNumber) _
                        .Where(Function(Movement) Movement.EmployeeMovementBonusEligibility IsNot Nothing) _
                        .OrderByDescending(Function(Movement) Movement.EmployeeMovementBonusEligibility.StartDate) _
                        .FirstOrDefault()

            If LastEmployeeMovementBonus IsNot Nothing Then
                Return LastEmployeeMovementBonus.EmployeeMovementBonusEligibility.NewEligibleForBonus
            Else
                ' With no bonus movement at all, the answer is the employee's stored
                ' EligibleForBonus flag, which UpdateEmployeeBonusEligibilitiesDetails writes.
                Dim CurrentBonusEligibility As Employee = GetEmployee(ClusterCode, Propertycode, EmployeeNumber)
                Return CurrentBonusEligibility.EligibleForBonus
            End If

        End Function


#End Region


#Region "Last EmployeeMovement"

        ''' <summary>
        ''' Builds a ticket view that pairs the employee's name fields with ticket values, taken
        ''' either from the newest ticket movement or from the employee record, so callers get the
        ''' same type from both branches.
        ''' </summary>
        Public Function GetLastEmployeeTicketDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Views.HR.EmployeeProfile.TicketDetails Implements Interfaces.HR.IHR.GetLastEmployeeTicketDetailsView


            Dim Employee = Me.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim EmployeeMovementTicketEntitlement As EmployeeMovementTicketEntitlement = GetEmployeeMovementTicketEntitlement(ClusterCode, PropertyCode, EmployeeNumber)

            ' The result of GetEmployeeMovementTicketEntitlement only picks the branch. The values
            ' themselves come from Employee.EmployeeMovements, and FirstOrDefault returns Nothing
            ' if none of those movements has a ticket entitlement.
            If EmployeeMovementTicketEntitlement IsNot Nothing Then

                ' The query is sorted by StartDate descending, so FirstOrDefault takes the newest
                ' entitlement. Each If guard leaves the class or sector names as Nothing when the
                ' related NewTicketClass or NewTicketSector is absent, and keeps the codes.
                Return _
                    (From Movement In Employee.EmployeeMovements
                     Where Movement.EmployeeMovementTicketEntitlement IsNot Nothing
                     Order By Movement.EmployeeMovementTicketEntitlement.StartDate Descending
                     Select New Views.HR.EmployeeProfile.TicketDetails With {
                         .ClusterCode = ClusterCode,
                         .PropertyCode = PropertyCode,
                         .EmployeeFullName = Employee.EmployeeFullName,
                         .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                         .EmployeeNumber = EmployeeNumber,
                         .EmployeeShortName = Employee.EmployeeShortName,
                         .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                         .EmployeeStandardName = Employee.EmployeeStandardName,
                         .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                         .MonthsPerTicketEntitlement = Movement.EmployeeMovementTicketEntitlement.NewMonthsPerTicketEntitlement,
                         .TicketClassCode = Movement.EmployeeMovementTicketEntitlement.NewTicketClassCode,
                         .TicketClassName = If(Movement.EmployeeMovementTicketEntitlement.NewTicketClass IsNot Nothing, Movement.EmployeeMovementTicketEntitlement.NewTicketClass.ClassName, Nothing),
                         .TicketClassNameAlternate = If(Movement.EmployeeMovementTicketEntitlement.NewTicketClass IsNot Nothing, Movement.EmployeeMovementTicketEntitlement.NewTicketClass.ClassNameAlternate, Nothing),
                         .TicketEntitlement = Movement.EmployeeMovementTicketEntitlement.NewTicketEntitlement,
                         .TicketSectorCode = Movement.EmployeeMovementTicketEntitlement.NewTicketSectorCode,
                         .TicketSectorName = If(Movement.EmployeeMovementTicketEntitlement.NewTicketSector IsNot Nothing, Movement.EmployeeMovementTicketEntitlement.NewTicketSector.SectorName, Nothing),
                         .TicketSectorNameAlternate = If(Movement.EmployeeMovementTicketEntitlement.NewTicketSector IsNot Nothing, Movement.EmployeeMovementTicketEntitlement.NewTicketSector.SectorNameAlternate, Nothing)
                     }).FirstOrDefault()

            Else

                ' The fallback reads the four fields that UpdateEmployeeTicketDetails writes:
                ' entitlement, months, sector code and class code.
                Return New Views.HR.EmployeeProfile.TicketDetails With {
                    .ClusterCode = ClusterCode,
                    .PropertyCode = PropertyCode,
                    .EmployeeFullName = Employee.EmployeeFullName,
                    .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                    .EmployeeNumber = EmployeeNumber,
                    .EmployeeShortName = Employee.EmployeeShortName,
                    .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                    .EmployeeStandardName = Employee.EmployeeStandardName,
                    .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                    .MonthsPerTicketEntitlement = Employee.MonthsPerTicketEntitlement,
                    .TicketClassCode = Employee.TicketClassCode,
                    .TicketClassName = If(Employee.TicketClass IsNot Nothing, Employee.TicketClass.ClassName, Nothing),
                    .TicketClassNameAlternate = If(Employee.TicketClass IsNot Nothing, Employee.TicketClass.ClassNameAlternate, Nothing),
                    .TicketEntitlement = Employee.TicketEntitlement,
                    .TicketSectorCode = Employee.TicketSectorCode,
                    .TicketSectorName = If(Employee.TicketSector IsNot Nothing, Employee.TicketSector.SectorName, Nothing),
                    .TicketSectorNameAlternate = If(Employee.TicketSector IsNot Nothing, Employee.TicketSector.SectorNameAlternate, Nothing)
                }

            End If

        End Function

        ''' <summary>
        ''' Flattens the dependant ticket rows of every movement, keeps those for the given
        ''' dependant number, and returns NewMonthsPerTicketEntitlement from the row whose parent
        ''' movement's ticket entitlement starts latest. For example, rows for dependant 2 under
        ''' movements starting in February (12) and June (24) return 24.
        ''' </summary>
        Public Function GetLastEmployeeDependantMonthsPerTicketEntitlement(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer) As Integer? Implements Interfaces.HR.IHR.GetLastEmployeeDependantMonthsPerTicketEntitlement

            ' ToList runs the query once, so the ordering below works on the loaded list.
            Dim EmployeeMovementDependantTicketEntitlements As List(Of EmployeeMovementDependantTicketEntitlement) = _
                (From y In GetEmployeeMovements(ClusterCode, PropertyCode, EmployeeNumber).SelectMany(Of EmployeeMovementDependantTicketEntitlement)(Function(X) X.EmployeeMovementDependantTicketEntitlements)
                 Where y.DependantNumber = DependantNumber).ToList()

            Dim LastEmployeeMovementDependantTicketEntitlement As EmployeeMovementDependantTicketEntitlement = EmployeeMovementDependantTicketEntitlements _
                                                                                                                    .OrderByDescending(Function(X) X.EmployeeMovement.EmployeeMovementTicketEntitlement.StartDate) _
                                                                                                                    .FirstOrDefault()
            If LastEmployeeMovementDependantTicketEntitlement IsNot Nothing Then
                Return LastEmployeeMovementDependantTicketEntitlement.NewMonthsPerTicketEntitlement
            Else
                ' Because the function returns Integer?, Return Nothing gives no value rather than
                ' 0, and callers can tell "no movement" from zero months.
                Return Nothing
            End If

        End Function


#End Region


#Region "Movement Types"


        ''' <summary>
        ''' Starts with the cluster's movement types that are marked Used. IDs 5 and 11 are always
        ''' removed, and IDs 10, 8 and 9 are removed unless their setup flag is on. When a login
        ''' employee number is supplied, ID 1 is also removed unless that person may modify salaries
        ''' for the target employee's type. Example: service charge off, ticket accruals on, bonus
        ''' salary off, no salary right gives a list without 1, 5, 9, 10 and 11, with 8 kept.
        ''' </summary>
        Public Function GetUsedMovementTypesByLoginEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeePropertyCode As String,
                                                                  LoginEmployeeNumber As String, EmployeeNumber As String) As IQueryable(Of MovementType) Implements Interfaces.HR.IHR.GetUsedMovementTypesByLoginEmployeeNumber

            Dim STManager As IST = Me.GetST()
            ' The three setup flags are read before the query is built, so the lambda below uses
            ' fixed Boolean values instead of calling setup methods per row.
            Dim UseServiceCharge As Boolean = STManager.GetServiceChargeSetup(ClusterCode, PropertyCode).UseServiceCharge
            Dim UseTicketAccruals As Boolean = STManager.GetTicketSetup(ClusterCode, PropertyCode).UseTicketAccruals
            Dim UseBonuSalary As Boolean = STManager.GetBonusSalarySetup(ClusterCode, PropertyCode).UseBonuSalary

            ' Each "flag OrElse ID <> n" term passes every type when the flag is True and removes
            ' only type n when it is False.
            Dim MovementTypes As IQueryable(Of MovementType) = Me.GetST().GetMovementTypes(ClusterCode).Where(Function(Type) _
                                                                                                                 Type.Used = True _
                                                                                                                 AndAlso Type.MovementTypeID <> 5 _
                                                                                                                 AndAlso (UseServiceCharge OrElse Type.MovementTypeID <> 10) _
                                                                                                                 AndAlso (UseTicketAccruals OrElse Type.MovementTypeID <> 8) _
                                                                                                                 AndAlso (UseBonuSalary OrElse Type.MovementTypeID <> 9) _
                                                                                                                 AndAlso Type.MovementTypeID <> 11)

            ' A null, empty or whitespace login number skips the permission check, so type 1 stays
            ' in the list.
            If Not String.IsNullOrWhiteSpace(LoginEmployeeNumber) Then

                Dim LoginEmployee As Employee = Me.GetEmployee(ClusterCode, EmployeePropertyCode, LoginEmployeeNumber)
                Dim Employee As Employee = Me.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

                ' The login employee's type entries are matched on the target employee's
                ' EmployeeTypeCode. SingleOrDefault gives Nothing when none match and throws when
                ' more than one matches, so at most one entry per type code is expected.
                Dim LoginEmployeeType As EmployeeEmployeeType = LoginEmployee.EmployeeEmployeeTypes.Where(Function(R) R.EmployeeTypeCode = Employee.EmployeeTypeCode).SingleOrDefault()

                If LoginEmployeeType IsNot Nothing Then
                    If LoginEmployeeType.CanModifySalaries = True Then
                        ' This early return is the only path that keeps type 1 once a login number
                        ' is given.
                        Return MovementTypes
                    End If
                End If

                ' Reached when there is no matching entry or when CanModifySalaries is not True.
                MovementTypes = MovementTypes.Where(Function(Type) Type.MovementTypeID <> 1)

            End If

            Return MovementTypes

        End Function


        ''' <summary>
        ''' Calls the three-argument overload with Commit set to True, so an interface caller saves
        ''' in the same call.
        ''' </summary>
        Public Sub InsertEmployeeMovement(EmployeeMovement As EmployeeMovement, UserID As Integer) Implements Interfaces.HR.IHR.InsertEmployeeMovement

            Me.InsertEmployeeMovement(EmployeeMovement, UserID, True)

        End Sub

        ''' <summary>
        ''' Calls the three-argument overload with Commit set to True.
        ''' </summary>
        Public Sub UpdateEmployeeMovement(EmployeeMovement As EmployeeMovement, UserID As Integer) Implements Interfaces.HR.IHR.UpdateEmployeeMovement

            Me.UpdateEmployeeMovement(EmployeeMovement, UserID, True)

        End Sub

        ''' <summary>
        ''' Calls the four-argument overload with Commit set to True.
        ''' </summary>
        Public Sub DeleteEmployeeMovement(ClusterCode As String, MovementID As Integer, UserID As Integer) Implements Interfaces.HR.IHR.DeleteEmployeeMovement

            Me.DeleteEmployeeMovement(ClusterCode, MovementID, UserID, True)

        End Sub


#End Region


#Region "Movement Sub-Types"


#Region "HR_12"

        ''' <summary>
        ''' Sets UnitID only when StartDate is on or before the payroll month's LastDate. A start
        ''' date even one day later changes nothing.
        ''' </summary>
        Public Sub UpdateEmployeeUnitDetails(Employee As Employee, StartDate As DateTime, NewUnitID As Integer, PayrollMonth As PayrollMonth, Commit As Boolean) Implements Interfaces.HR.IHR.UpdateEmployeeUnitDetails

            If StartDate <= PayrollMonth.LastDate Then

                Employee.UnitID = NewUnitID

                ' Here SaveChanges sits inside the date check, so a later-dated call saves
                ' nothing. The sibling methods below call SaveChanges on both branches.
                Me.SaveChanges(Commit)

            End If

        End Sub


#End Region


#Region "HR_13"

        ''' <summary>
        ''' Uses the same in-month rule for OccupationCode, and SaveChanges runs whether or not the
        ''' code was set.
        ''' </summary>
        Public Sub UpdateEmployeeOccupationDetails(Employee As Employee, StartDate As DateTime, NewOccupationCode As String, PayrollMonth As PayrollMonth, Commit As Boolean) Implements Interfaces.HR.IHR.UpdateEmployeeOccupationDetails

            If StartDate <= PayrollMonth.LastDate Then
                Employee.OccupationCode = NewOccupationCode
            End If

            Me.SaveChanges(Commit)

        End Sub

#End Region


#Region "HR_14"


        ''' <summary>
        ''' Within the month, this sets GradeCode and then updates fields that depend on the grade.
        ''' Service charge points come from the new grade, the level start date is reset when the
        ''' level changes, and overtime values come from the arguments. Both the old and the new
        ''' grade are loaded by code, so both codes must resolve for the property.
        ''' </summary>
        Public Sub UpdateEmployeeGradeDetails(Employee As Employee, StartDate As DateTime, NewGradeCode As String, OldGradeCode As String, NewServiceChargePoints As Decimal?,
                                              NewEligibleForOvertime As Boolean?, NewOvertimeCompensationMethodID As Integer?, CurrentPayrollMonth As PayrollMonth, Commit As Boolean) Implements Interfaces.HR.IHR.UpdateEmployeeGradeDetails

            ' The service charge setup is read before the date check, so it is loaded even when
            ' nothing is applied.
            Dim ServiceChargeSetup As ServiceChargeSetup = Me.GetST().GetServiceChargeSetup(Employee.ClusterCode, Employee.PropertyCode)

            If StartDate <= CurrentPayrollMonth.LastDate Then


                Employee.GradeCode = NewGradeCode

                Dim NewGrade As Grade = Me.GetST().GetGrade(Employee.ClusterCode, Employee.PropertyCode, NewGradeCode)

                ' Points are copied only when service charge is in use, the new grade has
                ' SCPoints, and movement type 10 is not marked Used. Type 10 is the same ID that
                ' GetUsedMovementTypesByLoginEmployeeNumber gates on UseServiceCharge.
                If ServiceChargeSetup.UseServiceCharge AndAlso (NewGrade.SCPoints IsNot Nothing AndAlso Not Me.GetST().GetMovementType(Employee.ClusterCode, 10).Used) Then

                    Employee.SCPoints = NewGrade.SCPoints

                End If


                Dim OldGrade As Grade = Me.GetST().GetGrade(Employee.ClusterCode, Employee.PropertyCode, OldGradeCode)

                ' LevelStartDate moves to StartDate only when the level codes differ. Two grades
                ' that share a level code leave it unchanged.
                If OldGrade.LevelCode <> NewGrade.LevelCode Then
                    Employee.LevelStartDate = StartDate
                End If


                ' Overtime is copied only when NewEligibleForOvertime has a value and movement
                ' type 11 is not marked Used. The compensation method is then copied as given,
                ' even if it is Nothing.
                If NewEligibleForOvertime IsNot Nothing AndAlso Not Me.GetST().GetMovementType(Employee.ClusterCode, 11).Used Then
                    Employee.EligibleForOvertime = NewEligibleForOvertime
                    Employee.OvertimeCompensationMethodID = NewOvertimeCompensationMethodID
                End If


            End If

            Me.SaveChanges(Commit)

        End Sub

#End Region


#Region "HR_1"


        ''' <summary>
        ''' Within the month, this updates the employee's allowance row for the movement's
        ''' AllowanceCode if one exists, or inserts a new row with the new amount. Nothing is
        ''' changed for a later StartDate, but SaveChanges still runs.
        ''' </summary>
        Public Sub UpdateEmployeeAllowancesDetails(ByRef EmployeeMovementAllowance As EmployeeMovementAllowance, EmployeeNumber As String, _
                                                   StartDate As DateTime, PayrollMonth As PayrollMonth, Commit As Boolean) _
                                                        Implements Interfaces.HR.IHR.UpdateEmployeeAllowancesDetails

            Dim Employee As Employee = Me.GetEmployee(EmployeeMovementAllowance.ClusterCode, EmployeeMovementAllowance.PropertyCode, EmployeeNumber)

            If StartDate <= PayrollMonth.LastDate Then

                Dim EmployeeAllowance As EmployeeAllowance = _
                    Me.GetEmployeeAllowance(EmployeeMovementAllowance.ClusterCode, EmployeeMovementAllowance.PropertyCode, _
                                            EmployeeNumber, EmployeeMovementAllowance.AllowanceCode)

                If EmployeeAllowance IsNot Nothing Then

                    EmployeeAllowance.AllowanceAmount = EmployeeMovementAllowance.NewAllowanceAmount

                    ' GetValueOrDefault treats a missing old amount as 0, and either case restarts
                    ' the allowance: the StartDate argument is applied and EndDate is cleared. For
                    ' example, an old amount of Nothing with a new amount of 500 resets the dates,
                    ' while old 300 with new 500 keeps them.
                    If EmployeeMovementAllowance.OldAllowanceAmount.GetValueOrDefault() = 0 Then

                        EmployeeAllowance.StartDate = StartDate
                        EmployeeAllowance.EndDate = Nothing

                    End If

                    Me.UpdateEmployeeAllowance(EmployeeAllowance, Commit)

                Else

                    ' The new row takes its StartDate from the movement record's own StartDate
                    ' property, not from the StartDate argument, and it has no EndDate.
                    EmployeeAllowance = New EmployeeAllowance With {
                        .ClusterCode = EmployeeMovementAllowance.ClusterCode,
                        .PropertyCode = EmployeeMovementAllowance.PropertyCode,
                        .AllowanceCode = EmployeeMovementAllowance.AllowanceCode,
                        .EmployeeNumber = EmployeeNumber,
                        .AllowanceAmount = EmployeeMovementAllowance.NewAllowanceAmount,
                        .StartDate = EmployeeMovementAllowance.StartDate,
                        .EndDate = Nothing
                    }

                    ' Commit is passed to the insert, and SaveChanges is called with the same flag
                    ' afterwards.
                    Me.InsertEmployeeAllowance(EmployeeAllowance, Commit)

                End If

            End If

            Me.SaveChanges(Commit)

        End Sub


#End Region


#Region "HR_16"


        ''' <summary>
        ''' Within the month, this writes EligibleForBonus, the flag that
        ''' GetLastEmployeeEligibilityForBonus returns when no bonus movement exists.
        ''' </summary>
        Public Sub UpdateEmployeeBonusEligibilitiesDetails(Employee As Employee, StartDate As DateTime, NewEligibleForBonus As Boolean, PayrollMonth As PayrollMonth, Commit As Boolean) Implements Interfaces.HR.IHR.UpdateEmployeeBonusEligibilitiesDetails

            If StartDate <= PayrollMonth.LastDate Then
                Employee.EligibleForBonus = NewEligibleForBonus
            End If

            Me.SaveChanges(Commit)

        End Sub

#End Region


#Region "HR_17"

        ''' <summary>
        ''' Within the month, the new code goes to ContractMaritalStateCode; SaveChanges runs on
        ''' both branches.
        ''' </summary>
        Public Sub UpdateEmployeeMaritalStateDetails(Employee As Employee, StartDate As DateTime, NewMaritalStateCode As String, PayrollMonth As PayrollMonth, Commit As Boolean) Implements Interfaces.HR.IHR.UpdateEmployeeMaritalStateDetails

            If StartDate <= PayrollMonth.LastDate Then
                Employee.ContractMaritalStateCode = NewMaritalStateCode
            End If

            Me.SaveChanges(Commit)

        End Sub

#End Region


#Region "HR_20"

        ''' <summary>
        ''' All four ticket fields are overwritten together within the month, including a Nothing
        ''' value for months per ticket.
        ''' </summary>
        Public Sub UpdateEmployeeTicketDetails(Employee As Employee, StartDate As DateTime, NewTicketEntitlement As Boolean, NewMonthsPerTicketEntitlement As Integer?,
                                               NewTicketSectorCode As String, NewTicketClassCode As String, PayrollMonth As PayrollMonth, Commit As Boolean) Implements Interfaces.HR.IHR.UpdateEmployeeTicketDetails

            If StartDate <= PayrollMonth.LastDate Then
                Employee.TicketEntitlement = NewTicketEntitlement
                Employee.MonthsPerTicketEntitlement = NewMonthsPerTicketEntitlement
                Employee.TicketSectorCode = NewTicketSectorCode
                Employee.TicketClassCode = NewTicketClassCode
            End If

            Me.SaveChanges(Commit)

        End Sub


#Region "HR_20 in EmployeeDependants"

        ''' <summary>
        ''' Within the month, this loads the dependant named by the movement row's cluster,
        ''' property, employee and dependant number, sets its months per ticket, and saves it
        ''' through a persistence object built over this manager's DataContext.
        ''' </summary>
        Public Sub UpdateEmployeeDependantTicketDetails(EmployeeMovementDependantTicketEntitlements As EmployeeMovementDependantTicketEntitlement,
                                                        StartDate As DateTime, PayrollMonth As PayrollMonth, Commit As Boolean) Implements Interfaces.HR.IHR.UpdateEmployeeDependantTicketDetails

            If StartDate <= PayrollMonth.LastDate Then

                ' The persistence object is created only inside the in-month branch, so nothing is
                ' built when the date falls later.
                Dim EmployeeDependantPrst As New Persistence.DBContext.EmployeeDependantPrst(Me.DataContext)
                Dim EmployeeDependant As EmployeeDependant = Me.GetEmployeeDependant(EmployeeMovementDependantTicketEntitlements.ClusterCode, EmployeeMovementDependantTicketEntitlements.PropertyCode, _
                                                                                     EmployeeMovementDependantTicketEntitlements.EmployeeNumber, EmployeeMovementDependantTicketEntitlements.DependantNumber)

                ' This is the value that GetLastEmployeeDependantMonthsPerTicketEntitlement reads
                ' back from the movement rows.
                EmployeeDependant.MonthsPerTicketEntitlement = EmployeeMovementDependantTicketEntitlements.NewMonthsPerTicketEntitlement

                EmployeeDependantPrst.Update(EmployeeDependant, Commit)


            End If

            Me.SaveChanges(Commit)

        End Sub

#End Region


#End Region


#Region "HR_29"

        ''' <summary>
        ''' Fields change only when both the in-month check and UseServiceCharge pass, so with
        ''' service charge off the employee keeps its old values.
        ''' </summary>
        Public Sub UpdateEmployeeServiceChargeDetails(Employee As Employee, StartDate As DateTime, NewServiceChargePoints As Decimal,
                                                      NewServiceChargeAmount As Decimal?, NewFixedServiceChargeAmount As Boolean, PayrollMonth As PayrollMonth, Commit As Boolean) Implements Interfaces.HR.IHR.UpdateEmployeeServiceChargeDetails

            Dim ServiceChargeSetup As ServiceChargeSetup = Me.GetST().GetServiceChargeSetup(Employee.ClusterCode, Employee.PropertyCode)

            If StartDate <= PayrollMonth.LastDate Then

                If ServiceChargeSetup.UseServiceCharge Then

                    ' Points, the fixed-amount flag and the amount are set together. SCAmount may
                    ' be set to Nothing because its argument is nullable.
                    Employee.SCPoints = NewServiceChargePoints
                    Employee.FixedSCAmount = NewFixedServiceChargeAmount
                    Employee.SCAmount = NewServiceChargeAmount

                End If

            End If

            Me.SaveChanges(Commit)

        End Sub

#End Region


#Region "HR_30"


        ''' <summary>
        ''' Within the month, this sets overtime eligibility and the compensation method together,
        ''' and the method may be Nothing.
        ''' </summary>
        Public Sub UpdateEmployeeOvertimeEligibiltyDetails(Employee As Employee, StartDate As DateTime,
                                                           NewOvertimeEligibity As Boolean, NewOvertimeCompensationMethodID As Integer?,
                                                           PayrollMonth As PayrollMonth, Commit As Boolean) Implements Interfaces.HR.IHR.UpdateEmployeeOvertimeEligibiltyDetails

            If StartDate <= PayrollMonth.LastDate Then

                Employee.EligibleForOvertime = NewOvertimeEligibity
                Employee.OvertimeCompensationMethodID = NewOvertimeCompensationMethodID

            End If

            Me.SaveChanges(Commit)

        End Sub


#End Region


#End Region


#Region "Insert Movement"


        ''' <summary>
        ''' The order matters. The employee and current payroll month are loaded first, validation
        ''' runs before any write, and the movement and its detail changes are then passed False.
        ''' Only the final SaveChanges receives the caller's Commit value.
        ''' </summary>
        Public Sub InsertEmployeeMovement(EmployeeMovement As EmployeeMovement, UserID As Integer, Commit As Boolean) Implements Interfaces.HR.IHR.InsertEmployeeMovement

            Dim Employee As Employee = Me.GetEmployee(EmployeeMovement.ClusterCode, EmployeeMovement.PropertyCode, EmployeeMovement.EmployeeNumber)

            ' The same payroll month is handed to validation and to InsertEmployeeMovementDetails,
            ' and the apply methods above compare StartDate against a month passed in this way.
            Dim CurrentPayrollMonth As PayrollMonth = Me.GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)

            Me.ValidateInsertEmployeeMovement(Employee, EmployeeMovement, CurrentPayrollMonth, UserID)

            Dim EmployeeMovementPrst As New Persistence.DBContext.EmployeeMovementPrst(Me.DataContext)

            EmployeeMovementPrst.Insert(EmployeeMovement, False)

            ' The movement is inserted before its details are applied, so both go to the same
            ' final SaveChanges.
            Me.InsertEmployeeMovementDetails(Employee, EmployeeMovement, CurrentPayrollMonth, False)

            Me.SaveChanges(Commit)

        End Sub


#End Region


    End Class
End Namespace
