' Validation, lookup and persistence helpers for an employee's occupation and grade movements,
' held in one part of the HR business class. The two validators reject unchanged codes, check that
' the needed unit-occupation or occupation-grade link exists and is active, and check that the old
' code continues from the newest other movement since the employee's StartDate. A companion
' movement submitted in the same batch, when given, takes the place of the employee's last stored
' unit, grade or occupation. Inserting applies the grade details to the employee and then adds the
' movement. Deleting reverts the employee's grade, removes the movement and resets LevelStartDate
' from the remaining grade movements.
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes
Imports Raldano.Core

Namespace Daltedex.Business.HR
Partial Public Class HR
    Inherits Raldano.Daltedex.Base.BusinessManagerBase
    Implements IHR

#Region "Functions"

#Region "Validate"

#Region "Private"

    ''' <summary>
    ''' Runs three checks in order and throws on the first one that fails, so later checks assume
    ''' the earlier ones passed.
    ''' </summary>
    Private Sub ValidateEmployeeMovementOccupation(Employee As Employee, EmployeeMovementOccupation As EmployeeMovementOccupation, EmployeeMovementUnit As EmployeeMovementUnit, EmployeeMovementGrade As EmployeeMovementGrade, CurrentPayrollMonth As PayrollMonth)

        '//Check if there is change in type
        Dim EntityName As String = New EntityType(GetType(EmployeeMovementOccupation).Name).EntityName
        ' Equal old and new codes mean the movement changes nothing; the exception names
        ' NewOccupationCode as the offending property.
        If EmployeeMovementOccupation.OldOccupationCode = EmployeeMovementOccupation.NewOccupationCode Then

            Throw New ThereisNoChangesException(EntityName, MainHelper.GetPropertyName(Of EmployeeMovementOccupation, String)(Function(x) x.NewOccupationCode))
        End If

        '//Check If unitcode,occupation code have unit occupation link
        Dim UnitCode As String = If(EmployeeMovementUnit IsNot Nothing, EmployeeMovementUnit.NewUnitID, GetLastEmployeeAdminUnit(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).UnitID)
        ' The unit comes from the unit movement in the same request when there is one, otherwise
        ' from the employee's last admin unit. For example, a request moving the employee to unit
        ' U2 and occupation O5 checks the link (U2, O5), not the link for the current unit.
        Dim UnitOccupation As UnitOccupation = GetST().GetUnitOccupation(Employee.ClusterCode, Employee.PropertyCode, UnitCode, EmployeeMovementOccupation.NewOccupationCode)
        ' A missing link and an inactive link are rejected alike.
        If UnitOccupation Is Nothing OrElse Not UnitOccupation.Active Then

            ' Display names are looked up only on this failure path, to build the exception
            ' message.
            Dim OccupationName As String = GetST().GetOccupation(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovementOccupation.NewOccupationCode).OccupationName
            Dim UnitName As String = GetST().GetAdminUnit(Employee.ClusterCode, Employee.PropertyCode, UnitCode).UnitName

            Throw New NoActiveUnitOccupationLinkException(UnitName, OccupationName)
        End If

        '//Check if occupation code,grade code have occupation grade link
        Dim GradeCode As String = If(EmployeeMovementGrade IsNot Nothing, EmployeeMovementGrade.NewGradeCode, GetLastEmployeeGrade(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).GradeCode)

        ' The grade is the new grade of an accompanying grade movement when present, otherwise the
        ' last stored grade, so an occupation change and a grade change sent together are checked
        ' against each other.
        Dim OccupationGrade As OccupationGrade = GetST().GetOccupationGrade(Employee.ClusterCode, Employee.PropertyCode, GradeCode, EmployeeMovementOccupation.NewOccupationCode)
        If OccupationGrade Is Nothing OrElse Not OccupationGrade.Active Then

            Dim OccupationName As String = GetST().GetOccupation(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovementOccupation.NewOccupationCode).OccupationName
            Dim GradeName As String = GetST().GetGrade(Employee.ClusterCode, Employee.PropertyCode, GradeCode).GradeName

            Throw New NoActiveOccupationGradeLinkException(OccupationName, GradeName)
        End If

        '//Check if Occupation code must be the same new code of last movement 
        Dim LatestEmployeeOccupationMovement As EmployeeMovementOccupation = GetEmployeePreviousOccupationMovementwithinCurrentWorkInterval(Employee, EmployeeMovementOccupation)
        ' Continuity rule: if the newest other occupation movement in the current work interval
        ' went from A to B, this one must have OldOccupationCode B; giving A throws. With no such
        ' movement the check is skipped.
        If LatestEmployeeOccupationMovement IsNot Nothing AndAlso EmployeeMovementOccupation.OldOccupationCode <> LatestEmployeeOccupationMovement.NewOccupationCode Then

            Throw New OldOccupationMustBeSameAsLastMovementNewOccupationException()
        End If
    End Sub

    ''' <summary>
    ''' Returns the other occupation movement with the latest StartDate, or Nothing. Unlike the
    ''' work-interval variant below, it has no lower date bound.
    ''' </summary>
    Private Function GetPreviousEmployeeOccupationMovement(Employee As Employee, EmployeeOccupationMovement As EmployeeMovementOccupation) As EmployeeMovementOccupation

        Dim LatestEmployeeOccupationMovement As EmployeeMovementOccupation = (From Movement In GetEmployeeMovements(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
                                                                              Where Movement.EmployeeMovementOccupation IsNot Nothing _
                                                                             AndAlso Movement.EmployeeMovementOccupation.MovementID <> EmployeeOccupationMovement.MovementID _
                                                                            Order By Movement.EmployeeMovementOccupation.StartDate Descending
                                                                        Select Movement.EmployeeMovementOccupation).FirstOrDefault()

        Return LatestEmployeeOccupationMovement

    End Function

    ''' <summary>
    ''' Same ordering as the previous function, but only movements starting on or after
    ''' Employee.StartDate count. Movements from before that date are ignored, so continuity is
    ''' checked only inside the current work interval.
    ''' </summary>
    Private Function GetEmployeePreviousOccupationMovementwithinCurrentWorkInterval(Employee As Employee, EmployeeMovementOccupation As EmployeeMovementOccupation) As EmployeeMovementOccupation

        Dim Movement = (From Move In GetEmployeeMovements(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
              Where Move.EmployeeMovementOccupation IsNot Nothing _
             AndAlso Move.EmployeeMovementOccupation.MovementID <> EmployeeMovementOccupation.MovementID _
            AndAlso Move.EmployeeMovementOccupation.StartDate >= Employee.StartDate
        Order By Move.EmployeeMovementOccupation.StartDate Descending).FirstOrDefault()
        ' The query yields the parent movement record; only its occupation part is returned.
        If Movement IsNot Nothing Then
            Return Movement.EmployeeMovementOccupation
        End If

        Return Nothing
    End Function

    '''/////////////////////////////////////////////////////////GradeMovement///////////////////////////////////////////////////////////////

    Private Sub InsertEmployeeMovementGrades(Employee As Employee, EmployeeMovementGrade As EmployeeMovementGrade, CurrentPayrollMonth As PayrollMonth, Commit As Boolean)

        ' The employee's grade details are updated from the movement before the movement row is
        ' added. False is passed as the last argument, and SaveChanges(Commit) at the end is the
        ' step driven by the caller's flag.
        UpdateEmployeeGradeDetails(Employee, EmployeeMovementGrade.StartDate, EmployeeMovementGrade.NewGradeCode, EmployeeMovementGrade.OldGradeCode, EmployeeMovementGrade.NewSCPoints, EmployeeMovementGrade.NewEligibleForOvertime, EmployeeMovementGrade.NewOvertimeCompensationMethodID, CurrentPayrollMonth, False)
        DataContext.EmployeeMovementGrades.Add(EmployeeMovementGrade)
        SaveChanges(Commit)

    End Sub
    ''' <summary>
    ''' Undoes a grade movement on the employee record and then removes it; Employee is changed in
    ''' place.
    ''' </summary>
    Private Sub DeleteEmployeeMovementGrades(Employee As Employee, EmployeeMovementGrades As EmployeeMovementGrade, CurrentpayrollMonth As PayrollMonth, Commit As Boolean)

        ' The service charge setup decides whether SCPoints are reverted along with the grade.
        Dim EmployeeServiceCharge As ServiceChargeSetup = GetST().GetServiceChargeSetup(Employee.ClusterCode, Employee.PropertyCode)

        ' The revert applies only when the movement starts on or before the current payroll
        ' month's last date. For a month ending on the 31st, a movement starting on the 15th is
        ' reverted; one starting on the next 1st leaves GradeCode and SCPoints as they are.
        If EmployeeMovementGrades.StartDate <= CurrentpayrollMonth.LastDate Then

            Employee.GradeCode = EmployeeMovementGrades.OldGradeCode
            If EmployeeServiceCharge.UseServiceCharge Then

                Employee.SCPoints = EmployeeMovementGrades.OldSCPoints
            End If
        End If

        ' The previous movement is looked up before Remove and excludes the deleted movement by
        ' MovementID; it becomes the source of LevelStartDate.
        Dim NewEmployeeGradeMovement As EmployeeMovementGrade = GetPreviousEmployeeGradeMovement(Employee, EmployeeMovementGrades)
        DataContext.EmployeeMovementGrades.Remove(EmployeeMovementGrades)
        If NewEmployeeGradeMovement IsNot Nothing Then

            ' A previous movement starting after the payroll month's end leaves LevelStartDate
            ' unchanged; having none at all clears it below.
            If NewEmployeeGradeMovement.StartDate <= CurrentpayrollMonth.LastDate Then

                Employee.LevelStartDate = NewEmployeeGradeMovement.StartDate
            End If
        Else

            Employee.LevelStartDate = Nothing
        End If

        ' The employee is persisted through EmployeePrst on the same DataContext, so the removal
        ' and the employee update go through one context.
        Dim EmployeePersistence As New EmployeePrst(DataContext)
        EmployeePersistence.Update(Employee, Commit)
        SaveChanges(Commit)

    End Sub
    ''' <summary>
    ''' Order matters: required fields are checked first, so the business-rule checks never meet
    ''' empty codes or an unset date.
    ''' </summary>
    Private Sub ValidateInsertEmployeeMovementGrade(Employee As Employee, EmployeeMovementGrade As EmployeeMovementGrade, EmployeeMovementOccupation As EmployeeMovementOccupation, CurrentPayrollMonth As PayrollMonth)

        Dim PreviousEmployeeGradeMovement As EmployeeMovementGrade = GetPreviousEmployeeGradeMovement(Employee, EmployeeMovementGrade)
        ValidateRequiredField(EmployeeMovementGrade)
        ' CType to Date? keeps the If typed as nullable. Without it, If(..., Nothing, Date) would
        ' be typed Date and turn Nothing into 01/01/0001 rather than null when there is no
        ' previous movement.
        ValidateEmployeeMovementStartDate(Employee, EmployeeMovementGrade.StartDate, CurrentPayrollMonth, If(PreviousEmployeeGradeMovement Is Nothing, Nothing, CType(PreviousEmployeeGradeMovement.StartDate, Date?)))
        ValidateEmployeeMovementGrade(Employee, EmployeeMovementGrade, EmployeeMovementOccupation, CurrentPayrollMonth)

    End Sub
    ''' <summary>
    ''' Identical to the insert validation. The previous movement excludes this movement by
    ''' MovementID, so on update the movement is never compared with its own stored copy.
    ''' </summary>
    Private Sub ValidateUpdateEmployeeMovementGrade(Employee As Employee, EmployeeMovementGrade As EmployeeMovementGrade, EmployeeMovementOccupation As EmployeeMovementOccupation, CurrentPayrollMonth As PayrollMonth)

        Dim PreviousEmployeeGradeMovement As EmployeeMovementGrade = GetPreviousEmployeeGradeMovement(Employee, EmployeeMovementGrade)
        ValidateRequiredField(EmployeeMovementGrade)
        ValidateEmployeeMovementStartDate(Employee, EmployeeMovementGrade.StartDate, CurrentPayrollMonth, If(PreviousEmployeeGradeMovement Is Nothing, Nothing, CType(PreviousEmployeeGradeMovement.StartDate, Date?)))
        ValidateEmployeeMovementGrade(Employee, EmployeeMovementGrade, EmployeeMovementOccupation, CurrentPayrollMonth)

    End Sub
    ''' <summary>
    ''' Checks ClusterCode, StartDate, OldGradeCode and NewGradeCode in that order; the first
    ''' missing one throws. Empty strings count as missing.
    ''' </summary>
    Private Sub ValidateRequiredField(EmployeeMovementGrade As EmployeeMovementGrade)

        If String.IsNullOrEmpty(EmployeeMovementGrade.ClusterCode) Then

            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeMovementGrade, String)(Function(T) T.ClusterCode))
        End If
        ' Date is a value type, so comparing with Nothing tests for the default 01/01/0001; an
        ' unset date fails here.
        If EmployeeMovementGrade.StartDate = Nothing Then

            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeMovementGrade, Date)(Function(T) T.StartDate))
        End If

        If String.IsNullOrEmpty(EmployeeMovementGrade.OldGradeCode) Then

            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeMovementGrade, String)(Function(T) T.OldGradeCode))
        End If


        If String.IsNullOrEmpty(EmployeeMovementGrade.NewGradeCode) Then

            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeMovementGrade, String)(Function(T) T.NewGradeCode))
        End If
    End Sub
    ''' <summary>
    ''' Mirrors the occupation validation: a no-change check, the occupation-grade link check, then
    ''' continuity with the last grade movement.
    ''' </summary>
    Private Sub ValidateEmployeeMovementGrade(Employee As Employee, EmployeeMovementGrade As EmployeeMovementGrade, EmployeeMovementOccupation As EmployeeMovementOccupation, CurrentPayrollMonth As PayrollMonth)

        '//Check if there is change in type
        Dim EntityName As String = New EntityType(GetType(EmployeeMovementGrade).Name).EntityName
        If EmployeeMovementGrade.OldGradeCode = EmployeeMovementGrade.NewGradeCode Then

            Throw New ThereisNoChangesException(EntityName, MainHelper.GetPropertyName(Of EmployeeMovementGrade, String)(Function(x) x.NewGradeCode))
        End If

        '//Check if occupation code,grade code have occupation grade link
        Dim OccupationCode As String = If(EmployeeMovementOccupation IsNot Nothing, EmployeeMovementOccupation.NewOccupationCode, GetLastEmployeeOccupation(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).OccupationCode)

        ' The occupation is taken from the accompanying occupation movement when present,
        ' otherwise from the employee's last occupation. A grade-only change is therefore checked
        ' against the current occupation.
        Dim OccupationGrade As OccupationGrade = GetST().GetOccupationGrade(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovementGrade.NewGradeCode, OccupationCode)
        If OccupationGrade Is Nothing OrElse Not OccupationGrade.Active Then

            Dim GradeName As String = GetST().GetGrade(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovementGrade.NewGradeCode).GradeName
            Dim OccupationName As String = GetST().GetOccupation(Employee.ClusterCode, Employee.PropertyCode, OccupationCode).OccupationName

            Throw New NoActiveOccupationGradeLinkException(OccupationName, GradeName)
        End If

        '//Check if Grade code must be the same new code of last movement 
        Dim LatestEmployeeGradeMovement As EmployeeMovementGrade = GetEmployeePreviousGradeMovementwithinCurrentWorkInterval(Employee, EmployeeMovementGrade)
        ' Example: if the newest other grade movement since Employee.StartDate went from G1 to G2,
        ' this movement must have OldGradeCode G2.
        If LatestEmployeeGradeMovement IsNot Nothing AndAlso EmployeeMovementGrade.OldGradeCode <> LatestEmployeeGradeMovement.NewGradeCode Then

            Throw New OldGradeMustBeSameAsLastMovementNewGradeException()
        End If

    End Sub
    ''' <summary>
    ''' Returns the other grade movement with the latest StartDate across all of the employee's
    ''' movements, with no work-interval bound. Both the delete and the start-date validation rely
    ''' on it.
    ''' </summary>
    Private Function GetPreviousEmployeeGradeMovement(Employee As Employee, EmployeeGradeMovement As EmployeeMovementGrade) As EmployeeMovementGrade

        Dim LatestEmployeeGradeMovement As EmployeeMovementGrade = (From Movement In GetEmployeeMovements(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
                                                                    Where Movement.EmployeeMovementGrade IsNot Nothing _
                                                         AndAlso Movement.EmployeeMovementGrade.MovementID <> EmployeeGradeMovement.MovementID _
                                                        Order By Movement.EmployeeMovementGrade.StartDate Descending
                                                    Select Movement.EmployeeMovementGrade).FirstOrDefault()

        Return LatestEmployeeGradeMovement

    End Function
#End Region

#End Region

#End Region

End Class
End Namespace
