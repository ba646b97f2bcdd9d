' Records and validates employee unit and occupation movements, and finds the latest increase
' movement since the employee's start date. Insert methods first update the employee's current
' unit or occupation through a helper, then add the movement row and save with the caller's Commit
' flag. Delete methods restore the old value on the employee only when the movement starts on or
' before the current payroll month's last date, then remove the row. Insert and update validation
' run the same steps: find the latest other movement of the same kind, check required fields,
' check the start date against the employee, the payroll month and that movement's start, and then
' apply rules for the kind of movement. Every lookup reads GetEmployeeMovements for the employee's
' cluster, property and number, and skips the movement being checked by MovementID, so an edited
' movement is never compared with its own stored copy.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Core
Imports System.Transactions
Imports System.Data.Entity
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR

#Region " Increase Movement "

        ''' <summary>
        ''' Returns the increase movement with the latest StartDate, skipping the given movement and
        ''' any that started before Employee.StartDate, or Nothing if none match. For example, with
        ''' Employee.StartDate 1 March and other increases starting 15 February and 1 April, the
        ''' result is the 1 April increase; the 15 February one is filtered out.
        ''' </summary>
        Private Function GetEmployeePreviousIncreasewithinCurrentWorkInterval(ByVal Employee As Entities.Employee, ByVal EmployeeMovementIncrease As EmployeeMovementIncreas) As EmployeeMovementIncreas

            'PreviousIncrease = EmployeeMovement which cover movement interval that include EMP StartDate
            Dim PreviousIncrease = (From Movement In GetEmployeeMovements(Employee.ClusterCode,
                                                                           Employee.PropertyCode,
                                                                           Employee.EmployeeNumber)
                                    Where Movement.EmployeeMovementIncreas IsNot Nothing AndAlso
                                          Movement.EmployeeMovementIncreas.MovementID <> EmployeeMovementIncrease.MovementID AndAlso
                                          Movement.EmployeeMovementIncreas.StartDate >= Employee.StartDate
                                    Order By Movement.EmployeeMovementIncreas.StartDate Descending
                                    Select Movement.EmployeeMovementIncreas
                                   ).FirstOrDefault()
            Return PreviousIncrease

        End Function

#End Region

#Region " Unit Movement "
        ''' <summary>
        ''' The employee's unit is updated before the movement row is added. The helper is called
        ''' with False as its last argument, and SaveChanges(Commit) at the end is where the
        ''' caller's flag is applied.
        ''' </summary>
        Private Sub InsertEmployeeMovementUnit(ByVal Employee As Entities.Employee, ByVal EmployeeMovementUnit As EmployeeMovementUnit, ByVal CurrentPayrollMonth As PayrollMonth, ByVal Commit As Boolean)
            'Update employee with the unit code.
            UpdateEmployeeUnitDetails(Employee, EmployeeMovementUnit.StartDate, EmployeeMovementUnit.NewUnitID, CurrentPayrollMonth, False)
            'Insert movement
            DataContext.EmployeeMovementUnits.Add(EmployeeMovementUnit)
            Me.SaveChanges(Commit)
        End Sub
        ''' <summary>
        ''' Reverses an inserted unit movement. The employee is reset to OldUnitID only when the
        ''' movement's start falls on or before CurrentPayrollMonth.LastDate.
        ''' </summary>
        Private Sub DeleteEmployeeMovementUnit(ByVal Employee As Entities.Employee, ByVal EmployeeMovementUnit As EmployeeMovementUnit, ByVal CurrentPayrollMonth As PayrollMonth, ByVal Commit As Boolean)
            ' The persistence helper is built over the same DataContext, so the employee update
            ' and the Remove below are tracked by one context.
            Dim PersistenceEmployee As New EmployeePrst(DataContext)
            'Update employee with the previous unit code.
            If EmployeeMovementUnit.StartDate <= CurrentPayrollMonth.LastDate Then
                Employee.UnitID = EmployeeMovementUnit.OldUnitID
                PersistenceEmployee.Update(Employee, Commit)
            End If
            'Delete movement
            DataContext.EmployeeMovementUnits.Remove(EmployeeMovementUnit)
            Me.SaveChanges(Commit)
        End Sub
        ''' <summary>
        ''' The previous unit movement is looked up before any field checks, and its StartDate, or
        ''' Nothing when there is none, becomes the lower bound passed to the start-date validation.
        ''' </summary>
        Private Sub ValidateInsertEmployeeMovementUnit(ByVal Employee As Entities.Employee, ByVal EmployeeMovementUnit As EmployeeMovementUnit, ByVal EmployeeMovementOccupation As EmployeeMovementOccupation, ByVal CurrentPayrollMonth As PayrollMonth)
            Dim PreviousUnitMovement = GetPreviousEmployeeUnitMovement(Employee, EmployeeMovementUnit)
            ValidateRequiredField(EmployeeMovementUnit)
            ValidateEmployeeMovementStartDate(Employee,
                                              EmployeeMovementUnit.StartDate,
                                              CurrentPayrollMonth, If(PreviousUnitMovement Is Nothing,
                                                                      Nothing,
                                                                      PreviousUnitMovement.StartDate))

            ValidateEmployeeMovementUnit(Employee, EmployeeMovementUnit, EmployeeMovementOccupation, CurrentPayrollMonth)
        End Sub
        ''' <summary>
        ''' Runs the same steps as insert validation. Because the lookups exclude this movement's
        ''' MovementID, the stored version of the row being edited is not treated as its own
        ''' predecessor.
        ''' </summary>
        Private Sub ValidateUpdateEmployeeMovementUnit(ByVal Employee As Entities.Employee, ByVal EmployeeMovementUnit As EmployeeMovementUnit, ByVal EmployeeMovementOccupation As EmployeeMovementOccupation, ByVal CurrentPayrollMonth As PayrollMonth)
            Dim PreviousUnitMovement = GetPreviousEmployeeUnitMovement(Employee, EmployeeMovementUnit)
            ValidateRequiredField(EmployeeMovementUnit)
            ValidateEmployeeMovementStartDate(Employee,
                                              EmployeeMovementUnit.StartDate,
                                              CurrentPayrollMonth, If(PreviousUnitMovement Is Nothing,
                                                                      Nothing,
                                                                      PreviousUnitMovement.StartDate))

            ValidateEmployeeMovementUnit(Employee, EmployeeMovementUnit, EmployeeMovementOccupation, CurrentPayrollMonth)

        End Sub
        ''' <summary>
        ''' Unit-movement overload. Checks run in order, and the first missing field throws
        ''' RequiredFieldException with that property's name.
        ''' </summary>
        Private Sub ValidateRequiredField(ByVal EmployeeMovementUnit As EmployeeMovementUnit)
            If String.IsNullOrEmpty(EmployeeMovementUnit.ClusterCode) Then
                Throw New RequiredFieldException(Core.MainHelper.GetPropertyName(Of EmployeeMovementUnit, String)(Function(T) T.ClusterCode))
            End If

            ' Comparing a DateTime with Nothing tests for the default value, midnight on 1 January
            ' of year 1, so an unset date fails here.
            If EmployeeMovementUnit.StartDate = Nothing Then
                Throw New RequiredFieldException(Core.MainHelper.GetPropertyName(Of EmployeeMovementUnit, DateTime)(Function(T) T.StartDate))
            End If
        End Sub
        ''' <summary>
        ''' Rules specific to unit movements: the unit must change, any occupation moved with it
        ''' must have a code, the unit and occupation must have an active link, and the old unit
        ''' must continue the chain of earlier unit movements.
        ''' </summary>
        Private Sub ValidateEmployeeMovementUnit(ByVal Employee As Employee, ByVal EmployeeMovementUnit As EmployeeMovementUnit, ByVal EmployeeMovementOccupation As EmployeeMovementOccupation, ByVal CurrentPayrollMonth As PayrollMonth)
            Dim NewOccupationCode As String

            Dim EntityName = New AnonymousTypes.EntityType(GetType(EmployeeMovementUnit).Name).EntityName

            ' A movement whose old and new units are equal is rejected as making no change, and
            ' the error names the NewAdminUnit property.
            If EmployeeMovementUnit.OldUnitID = EmployeeMovementUnit.NewUnitID Then
                Throw New ThereisNoChangesException(EntityName, Core.MainHelper.GetPropertyName(Of EmployeeMovementUnit, AdminUnit)(Function(x) x.NewAdminUnit))
            End If


            ' This uses IsNullOrWhiteSpace, so a code of only spaces is rejected here, even though
            ' the occupation overload of ValidateRequiredField accepts it.
            If EmployeeMovementOccupation IsNot Nothing AndAlso String.IsNullOrWhiteSpace(EmployeeMovementOccupation.NewOccupationCode) Then
                Throw New RequiredFieldException(Core.MainHelper.GetPropertyName(Of EmployeeMovementOccupation, String)(Function(T) T.NewOccupationCode))
            End If


            ' The occupation checked against the new unit is the one this same request moves to,
            ' if any; otherwise it is the employee's last recorded occupation.
            NewOccupationCode = If(EmployeeMovementOccupation IsNot Nothing,
                                   EmployeeMovementOccupation.NewOccupationCode,
                                   GetLastEmployeeOccupation(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).OccupationCode)


            ' The unit–occupation link must exist and be active. A link found with Active = False
            ' fails the same way as a missing one.
            Dim UnitOccupation = GetST().GetUnitOccupation(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovementUnit.NewUnitID, NewOccupationCode)

            If UnitOccupation Is Nothing OrElse UnitOccupation.Active = False Then
                ' The unit and occupation names are fetched only to build the error message.
                Dim UnitName = GetST().GetAdminUnit(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovementUnit.NewUnitID).UnitName
                Dim OccupationName = GetST().GetOccupation(Employee.ClusterCode, Employee.PropertyCode, NewOccupationCode).OccupationName
                Throw New NoActiveUnitOccupationLinkException(UnitName, OccupationName)
            End If

            'Validate that the old unit is the new unit of the last movement
            Dim PreviousUnitMovementWithinCurrentWorkInterval = GetEmployeePreviousUnitMovementwithinCurrentWorkInterval(Employee, EmployeeMovementUnit)
            ' Continuity check: OldUnitID must equal the NewUnitID of the latest other unit
            ' movement since the employee's start. If that movement moved the employee to unit 7,
            ' a new movement with OldUnitID 5 is rejected. With no earlier movement in that span,
            ' the check is skipped.
            If PreviousUnitMovementWithinCurrentWorkInterval IsNot Nothing AndAlso EmployeeMovementUnit.OldUnitID <> PreviousUnitMovementWithinCurrentWorkInterval.NewUnitID Then
                Throw New OldUnitMustBeSameAsLastMovementNewUnitException()
            End If
        End Sub
        ''' <summary>
        ''' Returns the other unit movement with the latest StartDate across all of the employee's
        ''' movements. Unlike the work-interval lookup below, it does not filter by
        ''' Employee.StartDate, and it does not compare against the given movement's own StartDate.
        ''' </summary>
        Private Function GetPreviousEmployeeUnitMovement(ByVal Employee As Entities.Employee, ByVal EmployeeUnitMovement As EmployeeMovementUnit) As EmployeeMovementUnit

            'Note: PreviousMovement = previous Movement according to it's start date (the movement which cover the current movement insertion start date (begin after it's final end)
            Dim PreviousMovement = (From Movement In GetEmployeeMovements(Employee.ClusterCode,
                                                                          Employee.PropertyCode,
                                                                          Employee.EmployeeNumber)
                                    Where Movement.EmployeeMovementUnit IsNot Nothing AndAlso
                                        Movement.EmployeeMovementUnit.MovementID <> EmployeeUnitMovement.MovementID
                                    Order By Movement.EmployeeMovementUnit.StartDate Descending
                                    Select Movement.EmployeeMovementUnit
                                   ).FirstOrDefault()
            Return PreviousMovement

        End Function
        ''' <summary>
        ''' Same ordering as GetPreviousEmployeeUnitMovement, but only movements starting on or
        ''' after Employee.StartDate count. The whole movement is selected and unwrapped afterwards.
        ''' </summary>
        Private Function GetEmployeePreviousUnitMovementwithinCurrentWorkInterval(ByVal Employee As Entities.Employee, ByVal EmployeeMovementUnit As EmployeeMovementUnit) As EmployeeMovementUnit

            'PreviousMovementwithinCurrentWorkInterval = EmployeeMovementUnit which cover movement interval that include EMP StartDate
            Dim PreviousMovementwithinCurrentWorkInterval = (From Movement In GetEmployeeMovements(Employee.ClusterCode,
                                                                                                   Employee.PropertyCode,
                                                                                                   Employee.EmployeeNumber)
                                                             Where Movement.EmployeeMovementUnit IsNot Nothing AndAlso
                                                                   Movement.EmployeeMovementUnit.MovementID <> EmployeeMovementUnit.MovementID AndAlso
                                                                   Movement.EmployeeMovementUnit.StartDate >= Employee.StartDate
                                                             Order By Movement.EmployeeMovementUnit.StartDate Descending
                                                             Select Movement
                                                            ).FirstOrDefault()

            ' FirstOrDefault gives Nothing when nothing qualifies, so Nothing is returned instead
            ' of reading the unit movement from an empty result.
            If PreviousMovementwithinCurrentWorkInterval IsNot Nothing Then
                Return PreviousMovementwithinCurrentWorkInterval.EmployeeMovementUnit
            Else
                Return Nothing
            End If

        End Function
#End Region

#Region " Occupation Movement "
        ''' <summary>
        ''' Same order as the unit insert: the employee's occupation is updated with False as the
        ''' helper's last argument, then the row is added, and SaveChanges(Commit) applies the
        ''' caller's flag.
        ''' </summary>
        Private Sub InsertEmployeeMovementOccupation(ByVal Employee As Entities.Employee, ByVal EmployeeMovementOccupation As EmployeeMovementOccupation, ByVal CurrentPayrollMonth As PayrollMonth, ByVal Commit As Boolean)
            'Update Employee With new Occupation
            UpdateEmployeeOccupationDetails(Employee, EmployeeMovementOccupation.StartDate, EmployeeMovementOccupation.NewOccupationCode, CurrentPayrollMonth, False)
            'Insert Occupation movement
            DataContext.EmployeeMovementOccupations.Add(EmployeeMovementOccupation)
            Me.SaveChanges(Commit)
        End Sub
        ''' <summary>
        ''' Mirrors the unit delete. OldOccupationCode is restored on the employee only when the
        ''' movement starts on or before the payroll month's last date; later movements are removed
        ''' without changing the employee.
        ''' </summary>
        Private Sub DeleteEmployeeMovementOccupation(ByVal Employee As Entities.Employee, ByVal EmployeeMovementOccupation As EmployeeMovementOccupation, ByVal CurrentPayrollMonth As PayrollMonth, ByVal Commit As Boolean)
            Dim PersistenceEmployee As New EmployeePrst(DataContext)
            If EmployeeMovementOccupation.StartDate <= CurrentPayrollMonth.LastDate Then
                Employee.OccupationCode = EmployeeMovementOccupation.OldOccupationCode
                PersistenceEmployee.Update(Employee, Commit)
            End If
            'Delete Occupation movement
            DataContext.EmployeeMovementOccupations.Remove(EmployeeMovementOccupation)
            Me.SaveChanges(Commit)
        End Sub
        ''' <summary>
        ''' The unit and grade movements from the same request are passed on so the occupation rules
        ''' can check against them. The start-date bound is the latest other occupation movement's
        ''' StartDate, or Nothing.
        ''' </summary>
        Private Sub ValidateInsertEmployeeMovementOccupation(ByVal Employee As Employee, ByVal EmployeeMovementOccupation As EmployeeMovementOccupation, ByVal EmployeeMovementUnit As EmployeeMovementUnit, ByVal EmployeeMovementGrade As EmployeeMovementGrade, ByVal CurrentPayrollMonth As PayrollMonth, ByVal MovementDate As Date)
            Dim PreviousMovementOccupation = GetPreviousEmployeeOccupationMovement(Employee, EmployeeMovementOccupation)
            ValidateRequiredField(EmployeeMovementOccupation)
            ValidateEmployeeMovementStartDate(Employee,
                                              EmployeeMovementOccupation.StartDate,
                                              CurrentPayrollMonth,
                                              If(PreviousMovementOccupation Is Nothing,
                                                 Nothing,
                                                 PreviousMovementOccupation.StartDate))
            ValidateEmployeeMovementOccupation(Employee, EmployeeMovementOccupation, EmployeeMovementUnit, EmployeeMovementGrade, CurrentPayrollMonth)
        End Sub
        ''' <summary>
        ''' Same steps as insert validation, with the edited movement excluded from the
        ''' previous-movement lookup by its MovementID.
        ''' </summary>
        Private Sub ValidateUpdateEmployeeMovementOccupation(ByVal Employee As Employee, ByVal EmployeeMovementOccupation As EmployeeMovementOccupation, ByVal EmployeeMovementUnit As EmployeeMovementUnit, ByVal EmployeeMovementGrade As EmployeeMovementGrade, ByVal CurrentPayrollMonth As PayrollMonth)
            Dim PreviousMovementOccupation = GetPreviousEmployeeOccupationMovement(Employee, EmployeeMovementOccupation)
            ValidateRequiredField(EmployeeMovementOccupation)
            ValidateEmployeeMovementStartDate(Employee, EmployeeMovementOccupation.StartDate, CurrentPayrollMonth, If(PreviousMovementOccupation Is Nothing,
                                                                                                                      Nothing,
                                                                                                                      PreviousMovementOccupation.StartDate))
            ValidateEmployeeMovementOccupation(Employee, EmployeeMovementOccupation, EmployeeMovementUnit, EmployeeMovementGrade, CurrentPayrollMonth)
        End Sub
        ''' <summary>
        ''' Occupation-movement overload. Checks run in the order ClusterCode, StartDate,
        ''' OldOccupationCode, NewOccupationCode, and the first missing one throws
        ''' RequiredFieldException.
        ''' </summary>
        Private Sub ValidateRequiredField(ByVal EmployeeMovementOccupation As EmployeeMovementOccupation)
            If String.IsNullOrEmpty(EmployeeMovementOccupation.ClusterCode) Then
                Throw New RequiredFieldException(Core.MainHelper.GetPropertyName(Of EmployeeMovementOccupation, String)(Function(T) T.ClusterCode))
            End If

            ' An unset StartDate holds DateTime's default value, which equals Nothing, so it is
            ' reported as missing.
            If EmployeeMovementOccupation.StartDate = Nothing Then
                Throw New RequiredFieldException(Core.MainHelper.GetPropertyName(Of EmployeeMovementOccupation, DateTime)(Function(T) T.StartDate))
            End If

            ' Both the old and new occupation codes are required here, while the unit overload
            ' requires neither unit field.
            If String.IsNullOrEmpty(EmployeeMovementOccupation.OldOccupationCode) Then
                Throw New RequiredFieldException(Core.MainHelper.GetPropertyName(Of EmployeeMovementOccupation, String)(Function(T) T.OldOccupationCode))
            End If

            If String.IsNullOrEmpty(EmployeeMovementOccupation.NewOccupationCode) Then
                Throw New RequiredFieldException(Core.MainHelper.GetPropertyName(Of EmployeeMovementOccupation, String)(Function(T) T.NewOccupationCode))
            End If
        End Sub

#End Region


    End Class

End Namespace
