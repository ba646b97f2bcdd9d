' Validates grade and occupation movements, suspensions, warnings and recognitions, and inserts or
' deletes grade movements. Grade and occupation movements are checked against the unit, occupation
' and grade links and against the employee's previous movement of the same kind. That previous
' movement is always found by taking the employee's other movements of that kind, newest start
' date first. Grade inserts and deletes also keep the employee's grade, service charge points and
' level start date in step with the movements. Each insert runs its validation first, and each
' write ends with SaveChanges(Commit), passing on the caller's Commit flag.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR

    ''' <summary>
    ''' Private helpers of HR that 014's HR files call for movements (grade and occupation), suspensions, warnings and recognitions; taken from the
    ''' Daltedex line's HR, which holds the same operations, in this line's types.
    ''' </summary>
    Partial Public Class HR

    ''' <summary>
    ''' Returns the occupation movement with the latest start date among the employee's others, at
    ''' any date, or Nothing when there is none. Leaving out the given MovementID keeps a stored
    ''' movement from being its own predecessor when it is updated. The result is the newest by
    ''' start date, not the newest before the given one. For example, with other movements starting
    ''' 1 Jan and 1 Mar, checking one that starts 1 Feb returns the 1 Mar movement.
    ''' </summary>
    Private Function GetPreviousEmployeeOccupationMovement(Employee As Employee, EmployeeOccupationMovement As EmployeeMovementOccupation) As EmployeeMovementOccupation

        Dim LatestEmployeeOccupationMovement As EmployeeMovementOccupation = (From Movement In GetEmployeeMovements(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
                                                                              Where Movement.EmployeeMovementOccupation IsNot Nothing _
                                                                             AndAlso Movement.EmployeeMovementOccupation.MovementID <> EmployeeOccupationMovement.MovementID _
                                                                            Order By Movement.EmployeeMovementOccupation.StartDate Descending
                                                                        Select Movement.EmployeeMovementOccupation).FirstOrDefault()

        Return LatestEmployeeOccupationMovement

    End Function

    Private Sub InsertEmployeeMovementGrades(Employee As Employee, EmployeeMovementGrade As EmployeeMovementGrade, CurrentPayrollMonth As PayrollMonth, Commit As Boolean)

        ' The employee's grade details are applied first with False as the final argument, so only
        ' the SaveChanges below receives the caller's Commit flag.
        UpdateEmployeeGradeDetails(Employee, EmployeeMovementGrade.StartDate, EmployeeMovementGrade.NewGradeCode, EmployeeMovementGrade.OldGradeCode, EmployeeMovementGrade.NewSCPoints, EmployeeMovementGrade.NewEligibleForOvertime, EmployeeMovementGrade.NewOvertimeCompensationMethodID, CurrentPayrollMonth, False)
        DataContext.EmployeeMovementGrades.Add(EmployeeMovementGrade)
        SaveChanges(Commit)

    End Sub

    ''' <summary>
    ''' Undoes a grade movement: it restores the employee's old grade and points, removes the
    ''' movement, and recomputes the level start date from the grade movement that is left.
    ''' </summary>
    Private Sub DeleteEmployeeMovementGrades(Employee As Employee, EmployeeMovementGrades As EmployeeMovementGrade, CurrentpayrollMonth As PayrollMonth, Commit As Boolean)

        Dim EmployeeServiceCharge As ServiceChargeSetup = GetST().GetServiceChargeSetup(Employee.ClusterCode, Employee.PropertyCode)

        ' The employee's grade is restored only when the deleted movement starts on or before the
        ' last date of the current payroll month. A movement starting after that month leaves
        ' GradeCode and SCPoints as they are.
        If EmployeeMovementGrades.StartDate <= CurrentpayrollMonth.LastDate Then

            Employee.GradeCode = EmployeeMovementGrades.OldGradeCode
            ' SCPoints are rolled back only when the property's service charge setup uses service
            ' charge.
            If EmployeeServiceCharge.UseServiceCharge Then

                Employee.SCPoints = EmployeeMovementGrades.OldSCPoints
            End If
        End If

        ' The remaining newest movement is found before the Remove, but the lookup excludes the
        ' deleted MovementID anyway, so the order does not change the result.
        Dim NewEmployeeGradeMovement As EmployeeMovementGrade = GetPreviousEmployeeGradeMovement(Employee, EmployeeMovementGrades)
        DataContext.EmployeeMovementGrades.Remove(EmployeeMovementGrades)
        ' With the current month ending 31 May, a remaining movement starting 1 Apr sets
        ' LevelStartDate to 1 Apr. One starting 1 Jul leaves it unchanged. With no grade movement
        ' left at all, LevelStartDate is cleared.
        If NewEmployeeGradeMovement IsNot Nothing Then

            If NewEmployeeGradeMovement.StartDate <= CurrentpayrollMonth.LastDate Then

                Employee.LevelStartDate = NewEmployeeGradeMovement.StartDate
            End If
        Else

            Employee.LevelStartDate = Nothing
        End If

        ' The employee is updated through its own persistence class with the same Commit flag,
        ' then SaveChanges(Commit) runs again for the removed movement.
        Dim EmployeePersistence As New EmployeePrst(DataContext)
        EmployeePersistence.Update(Employee, Commit)
        SaveChanges(Commit)

    End Sub

    ''' <summary>
    ''' Insert and update run the same three steps in this order: required fields, then the start
    ''' date, then the grade link and chain rules.
    ''' </summary>
    Private Sub ValidateInsertEmployeeMovementGrade(Employee As Employee, EmployeeMovementGrade As EmployeeMovementGrade, EmployeeMovementOccupation As EmployeeMovementOccupation, CurrentPayrollMonth As PayrollMonth)

        Dim PreviousEmployeeGradeMovement As EmployeeMovementGrade = GetPreviousEmployeeGradeMovement(Employee, EmployeeMovementGrade)
        ValidateRequiredField(EmployeeMovementGrade)
        ' CType to Date? types the If expression as nullable. Without it the If would be typed
        ' Date, so Nothing would arrive as Date's default value instead of as "no previous
        ' movement".
        ValidateEmployeeMovementStartDate(Employee, EmployeeMovementGrade.StartDate, CurrentPayrollMonth, If(PreviousEmployeeGradeMovement Is Nothing, Nothing, CType(PreviousEmployeeGradeMovement.StartDate, Date?)))
        ValidateEmployeeMovementGrade(Employee, EmployeeMovementGrade, EmployeeMovementOccupation, CurrentPayrollMonth)

    End Sub

    Private Sub ValidateUpdateEmployeeMovementGrade(Employee As Employee, EmployeeMovementGrade As EmployeeMovementGrade, EmployeeMovementOccupation As EmployeeMovementOccupation, CurrentPayrollMonth As PayrollMonth)

        Dim PreviousEmployeeGradeMovement As EmployeeMovementGrade = GetPreviousEmployeeGradeMovement(Employee, EmployeeMovementGrade)
        ValidateRequiredField(EmployeeMovementGrade)
        ValidateEmployeeMovementStartDate(Employee, EmployeeMovementGrade.StartDate, CurrentPayrollMonth, If(PreviousEmployeeGradeMovement Is Nothing, Nothing, CType(PreviousEmployeeGradeMovement.StartDate, Date?)))
        ValidateEmployeeMovementGrade(Employee, EmployeeMovementGrade, EmployeeMovementOccupation, CurrentPayrollMonth)

    End Sub

    ''' <summary>
    ''' Checks run in this order, and the first failure throws. First, the occupation must actually
    ''' change. Next, it must have an active link to the unit: the unit movement's new unit when one
    ''' comes with it, else the employee's last admin unit. Then it must have an active link to the
    ''' grade: the grade movement's new grade, else the last grade. Last, the old occupation must
    ''' match the previous movement.
    ''' </summary>
    Private Sub ValidateEmployeeMovementOccupation(Employee As Employee, EmployeeMovementOccupation As EmployeeMovementOccupation, EmployeeMovementUnit As EmployeeMovementUnit, EmployeeMovementGrade As EmployeeMovementGrade, CurrentPayrollMonth As PayrollMonth)

        '//Check if there is change in type
        Dim EntityName As String = New EntityType(GetType(EmployeeMovementOccupation).Name).EntityName
        If EmployeeMovementOccupation.OldOccupationCode = EmployeeMovementOccupation.NewOccupationCode Then

            Throw New ThereisNoChangesException(EntityName, Raldano.Core.MainHelper.GetPropertyName(Of EmployeeMovementOccupation, String)(Function(x) x.NewOccupationCode))
        End If

        '//Check If unitcode,occupation code have unit occupation link
        Dim UnitCode As String = If(EmployeeMovementUnit IsNot Nothing, EmployeeMovementUnit.NewUnitID, GetLastEmployeeAdminUnit(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).UnitID)
        Dim UnitOccupation As UnitOccupation = GetST().GetUnitOccupation(Employee.ClusterCode, Employee.PropertyCode, UnitCode, EmployeeMovementOccupation.NewOccupationCode)
        ' A missing link and an inactive link fail alike. The occupation and unit names are read
        ' only to build the exception message.
        If UnitOccupation Is Nothing OrElse Not UnitOccupation.Active Then

            Dim OccupationName As String = GetST().GetOccupation(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovementOccupation.NewOccupationCode).OccupationName
            Dim UnitName As String = GetST().GetAdminUnit(Employee.ClusterCode, Employee.PropertyCode, UnitCode).UnitName

            Throw New NoActiveUnitOccupationLinkException(UnitName, OccupationName)
        End If

        '//Check if occupation code,grade code have occupation grade link
        Dim GradeCode As String = If(EmployeeMovementGrade IsNot Nothing, EmployeeMovementGrade.NewGradeCode, GetLastEmployeeGrade(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).GradeCode)

        ' When a grade movement comes with this occupation movement, its new grade is the one
        ' checked, so both movements are validated as one change.
        Dim OccupationGrade As OccupationGrade = GetST().GetOccupationGrade(Employee.ClusterCode, Employee.PropertyCode, GradeCode, EmployeeMovementOccupation.NewOccupationCode)
        If OccupationGrade Is Nothing OrElse Not OccupationGrade.Active Then

            Dim OccupationName As String = GetST().GetOccupation(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovementOccupation.NewOccupationCode).OccupationName
            Dim GradeName As String = GetST().GetGrade(Employee.ClusterCode, Employee.PropertyCode, GradeCode).GradeName

            Throw New NoActiveOccupationGradeLinkException(OccupationName, GradeName)
        End If

        '//Check if Occupation code must be the same new code of last movement 
        Dim LatestEmployeeOccupationMovement As EmployeeMovementOccupation = GetEmployeePreviousOccupationMovementwithinCurrentWorkInterval(Employee, EmployeeMovementOccupation)
        ' Movements must chain. If the latest movement in the current work interval changed HK to
        ' FO, the next one must have FO as its old occupation. With no such movement, the check is
        ' skipped.
        If LatestEmployeeOccupationMovement IsNot Nothing AndAlso EmployeeMovementOccupation.OldOccupationCode <> LatestEmployeeOccupationMovement.NewOccupationCode Then

            Throw New OldOccupationMustBeSameAsLastMovementNewOccupationException()
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as for occupation movements: the employee's other grade movement with the latest
    ''' start date at any date, or Nothing.
    ''' </summary>
    Private Function GetPreviousEmployeeGradeMovement(Employee As Employee, EmployeeGradeMovement As EmployeeMovementGrade) As EmployeeMovementGrade

        Dim LatestEmployeeGradeMovement As EmployeeMovementGrade = (From Movement In GetEmployeeMovements(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
                                                                    Where Movement.EmployeeMovementGrade IsNot Nothing _
                                                         AndAlso Movement.EmployeeMovementGrade.MovementID <> EmployeeGradeMovement.MovementID _
                                                        Order By Movement.EmployeeMovementGrade.StartDate Descending
                                                    Select Movement.EmployeeMovementGrade).FirstOrDefault()

        Return LatestEmployeeGradeMovement

    End Function

    ''' <summary>
    ''' Mirror of the occupation check. The grade must change, then the new grade must have an
    ''' active link to the occupation (the occupation movement's new occupation, else the employee's
    ''' last occupation), then the old grade must equal the latest in-interval movement's new grade.
    ''' </summary>
    Private Sub ValidateEmployeeMovementGrade(Employee As Employee, EmployeeMovementGrade As EmployeeMovementGrade, EmployeeMovementOccupation As EmployeeMovementOccupation, CurrentPayrollMonth As PayrollMonth)

        '//Check if there is change in type
        Dim EntityName As String = New EntityType(GetType(EmployeeMovementGrade).Name).EntityName
        If EmployeeMovementGrade.OldGradeCode = EmployeeMovementGrade.NewGradeCode Then

            Throw New ThereisNoChangesException(EntityName, Raldano.Core.MainHelper.GetPropertyName(Of EmployeeMovementGrade, String)(Function(x) x.NewGradeCode))
        End If

        '//Check if occupation code,grade code have occupation grade link
        Dim OccupationCode As String = If(EmployeeMovementOccupation IsNot Nothing, EmployeeMovementOccupation.NewOccupationCode, GetLastEmployeeOccupation(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).OccupationCode)

        Dim OccupationGrade As OccupationGrade = GetST().GetOccupationGrade(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovementGrade.NewGradeCode, OccupationCode)
        If OccupationGrade Is Nothing OrElse Not OccupationGrade.Active Then

            Dim GradeName As String = GetST().GetGrade(Employee.ClusterCode, Employee.PropertyCode, EmployeeMovementGrade.NewGradeCode).GradeName
            Dim OccupationName As String = GetST().GetOccupation(Employee.ClusterCode, Employee.PropertyCode, OccupationCode).OccupationName

            Throw New NoActiveOccupationGradeLinkException(OccupationName, GradeName)
        End If

        '//Check if Grade code must be the same new code of last movement 
        Dim LatestEmployeeGradeMovement As EmployeeMovementGrade = GetEmployeePreviousGradeMovementwithinCurrentWorkInterval(Employee, EmployeeMovementGrade)
        If LatestEmployeeGradeMovement IsNot Nothing AndAlso EmployeeMovementGrade.OldGradeCode <> LatestEmployeeGradeMovement.NewGradeCode Then

            Throw New OldGradeMustBeSameAsLastMovementNewGradeException()
        End If

    End Sub

    ''' <summary>
    ''' Fields are checked in this order, and the first one missing throws, naming that field.
    ''' </summary>
    Private Sub ValidateRequiredField(EmployeeMovementGrade As EmployeeMovementGrade)

        If String.IsNullOrEmpty(EmployeeMovementGrade.ClusterCode) Then

            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeMovementGrade, String)(Function(T) T.ClusterCode))
        End If
        ' Comparing a Date with Nothing tests for Date's default value, 1 Jan 0001, so an unset
        ' start date fails here.
        If EmployeeMovementGrade.StartDate = Nothing Then

            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeMovementGrade, Date)(Function(T) T.StartDate))
        End If

        If String.IsNullOrEmpty(EmployeeMovementGrade.OldGradeCode) Then

            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeMovementGrade, String)(Function(T) T.OldGradeCode))
        End If


        If String.IsNullOrEmpty(EmployeeMovementGrade.NewGradeCode) Then

            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeMovementGrade, String)(Function(T) T.NewGradeCode))
        End If
    End Sub

    ''' <summary>
    ''' Only movements starting on or after the employee's current StartDate count, so movements
    ''' from an earlier work interval never constrain the chain rule. Returns Nothing when none
    ''' qualifies.
    ''' </summary>
    Private Function GetEmployeePreviousOccupationMovementwithinCurrentWorkInterval(Employee As Employee, EmployeeMovementOccupation As EmployeeMovementOccupation) As EmployeeMovementOccupation

        Dim Movement = (From Move In GetEmployeeMovements(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
              Where Move.EmployeeMovementOccupation IsNot Nothing _
             AndAlso Move.EmployeeMovementOccupation.MovementID <> EmployeeMovementOccupation.MovementID _
            AndAlso Move.EmployeeMovementOccupation.StartDate >= Employee.StartDate
        Order By Move.EmployeeMovementOccupation.StartDate Descending).FirstOrDefault()
        If Movement IsNot Nothing Then
            Return Movement.EmployeeMovementOccupation
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' The checks stop at the first failure: required start date, property block, employee block,
    ''' month, employment period, end-after-start, duplicate start date, overlap with other
    ''' suspensions, then overlap with vacations.
    ''' </summary>
    Private Sub ValidateEmployeeSuspension(EmployeeSuspension As EmployeeSuspension, UserID As Integer)

        'Validate start date
        If EmployeeSuspension.StartDate = Nothing Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeSuspension, Date)(Function(T) T.StartDate))
        End If

        'Get current payroll month
        Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode)

        'Check the use of its property (if its blocked for no-super users)
        Dim Property_ As [Property] = GetST().GetProperty(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode)

        'Get employee
        Dim Employee As Employee = GetEmployee(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, EmployeeSuspension.EmployeeNumber)

        'Get user flags
        Dim UserFlags_ As SystemViews.Rights.UserFlags = GetST().GetUserFlags(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, UserID)

        ' A property whose HR is blocked accepts suspensions only from users with the
        ' CanBlockHumanResources flag.
        If Property_.HRBlocked And Not UserFlags_.CanBlockHumanResources Then
            Throw New HumanResourcesIsBlockedException()
        ElseIf IsEmployeeBlocked(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, EmployeeSuspension.EmployeeNumber, CurrentPayrollMonth.PayMonth) Then
            Throw New EmployeeIsBlockedException()
        ElseIf EmployeeSuspension.StartDate < CurrentPayrollMonth.FirstDate Then
            Throw New EmployeeSuspensionStartDateInClosedMonthException()
        ElseIf EmployeeSuspension.StartDate < Employee.StartDate Then
            Throw New EmployeeSuspensionStartDateLessThanEmployeeStartDateException()
        ElseIf Employee.TerminationDate.HasValue Then
            If EmployeeSuspension.StartDate > Employee.TerminationDate Then
                Throw New SuspensionStartDateGreaterThanEmployeeTerminationDateException()
            ElseIf Not EmployeeSuspension.EndDate.HasValue Then
                Throw New SuspensionEndDateIsRequiredForTerminatedEmployeeException()
            ElseIf EmployeeSuspension.EndDate.HasValue AndAlso Employee.TerminationDate < EmployeeSuspension.EndDate Then
                Throw New SuspensionEndDateGreaterThanEmployeeTerminationDateException()
            End If
        End If

        ' An end date holding Date's default value is ignored here rather than treated as earlier
        ' than the start.
        If EmployeeSuspension.EndDate.HasValue AndAlso EmployeeSuspension.EndDate <> New Date AndAlso EmployeeSuspension.StartDate > EmployeeSuspension.EndDate Then
            Throw New InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeSuspension, Date?)(Function(T) T.EndDate))
        End If

        'Check if the employee suspension is already exist or not
        Dim EmployeeSuspensions As IQueryable(Of EmployeeSuspension) = GetEmployeeSuspensions(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, EmployeeSuspension.EmployeeNumber)

        ' Two suspensions of one employee may not share a start date. The suspension's own ID is
        ' left out so that an update does not clash with itself.
        If EmployeeSuspensions.Count(Function(x) x.StartDate = EmployeeSuspension.StartDate AndAlso x.SuspensionID <> EmployeeSuspension.SuspensionID) > 0 Then
            Throw New DuplicateKeyException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeSuspension, Date)(Function(T) T.StartDate))
        End If

        'Check if the employee suspension overlaps another suspension or a vacation
        If EmployeeSuspensionOvelapExists(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, EmployeeSuspension.EmployeeNumber, EmployeeSuspension.SuspensionID, EmployeeSuspension.StartDate, EmployeeSuspension.EndDate) Then
            Throw New SuspensionOverlappingException()
        End If
        ' Vacation overlap is checked after suspension overlap, so a period that clashes with both
        ' reports the suspension overlap.
        If EmployeeSuspensionOvelapExistsWithVacation(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, EmployeeSuspension.EmployeeNumber, EmployeeSuspension.StartDate, EmployeeSuspension.EndDate) Then
            Throw New SuspensionOverlappingWithVacationException()
        End If

    End Sub

    ''' <summary>
    ''' Overlap is inclusive at both ends, and a missing end date on either side runs forever. For
    ''' example, an existing suspension from 1 May to 10 May overlaps a new one from 10 May to 15
    ''' May. A SuspensionID of 0 compares against every suspension; any other ID leaves that
    ''' suspension out.
    ''' </summary>
    Private Function EmployeeSuspensionOvelapExists(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SuspensionID As Integer, StartDate As Date, EndDate As Date?)

        If (From Suspension In GetEmployeeSuspensions(ClusterCode, PropertyCode, EmployeeNumber) Where (SuspensionID = 0 OrElse Suspension.SuspensionID <> SuspensionID) _
            AndAlso (Not EndDate.HasValue OrElse Suspension.StartDate <= EndDate) _
            AndAlso (Not Suspension.EndDate.HasValue OrElse Suspension.EndDate >= StartDate)).FirstOrDefault() IsNot Nothing Then

            Return True
        Else
            Return False
        End If

    End Function

        ''' <summary>
        ''' Validation runs before the Add, so an invalid warning throws before it reaches
        ''' DataContext.
        ''' </summary>
        Private Sub InsertEmployeeWarning(EmployeeWarning As EmployeeWarning, Commit As Boolean)
            ''Validations
            ValidateInsertEmployeeWarning(EmployeeWarning)

            ''Insert.
            DataContext.EmployeeWarnings.Add(EmployeeWarning)
            SaveChanges(Commit)
        End Sub

    ''' <summary>
    ''' Same order as for warnings: validate, add, then SaveChanges with the caller's Commit flag.
    ''' </summary>
    Private Sub InsertEmployeeRecognition(ByVal EmployeeRecognition As EmployeeRecognition, ByVal Commit As Boolean)
        ValidateInsertEmployeeRecognition(EmployeeRecognition)

        DataContext.EmployeeRecognitions.Add(EmployeeRecognition)
        SaveChanges(Commit)
    End Sub

        ''' <summary>
        ''' Insert adds no rules of its own beyond the shared warning validation.
        ''' </summary>
        Private Sub ValidateInsertEmployeeWarning(EmployeeWarning As EmployeeWarning)

            ValidateEmployeeWarning(EmployeeWarning)
        End Sub

    Private Sub ValidateInsertEmployeeRecognition(ByVal EmployeeRecognition As EmployeeRecognition)
        ValidateEmployeeRecognition(EmployeeRecognition)
    End Sub

        ''' <summary>
        ''' Property code, employee number, warning date and warning type are required, in that
        ''' order. After that, the warning date may not be after the employee's termination date; a
        ''' warning on that date itself passes.
        ''' </summary>
        Private Sub ValidateEmployeeWarning(EmployeeWarning As EmployeeWarning)


            If String.IsNullOrEmpty(EmployeeWarning.PropertyCode) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeWarning, String)(Function(T) T.PropertyCode))
            End If
            If String.IsNullOrEmpty(EmployeeWarning.EmployeeNumber) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeWarning, String)(Function(T) T.EmployeeNumber))
            End If
            If EmployeeWarning.WarningDate = Nothing Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeWarning, DateTime)(Function(T) T.WarningDate))
            End If
            If String.IsNullOrEmpty(EmployeeWarning.WarningTypeCode) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeWarning, String)(Function(T) T.WarningTypeCode))
            End If

            Dim mEmployeeTerminationDate = GetEmployee(EmployeeWarning.ClusterCode, EmployeeWarning.PropertyCode, EmployeeWarning.EmployeeNumber).TerminationDate
            ' A termination date holding Date's default value counts as no termination, so the
            ' date check is skipped.
            If mEmployeeTerminationDate.HasValue AndAlso mEmployeeTerminationDate.Value <> Nothing Then
                If EmployeeWarning.WarningDate > mEmployeeTerminationDate Then
                    Throw New EmployeeWarningDateGreaterThanEmployeeTerminationDateException()
                End If
            End If

        End Sub

    ''' <summary>
    ''' Same rules as for warnings, without a type code: property code, employee number and
    ''' recognition date are required, and the date may not be after termination.
    ''' </summary>
    Private Sub ValidateEmployeeRecognition(ByVal EmployeeRecognition As EmployeeRecognition)
        If String.IsNullOrEmpty(EmployeeRecognition.PropertyCode) Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeRecognition, String)(Function(T) T.PropertyCode))
        End If

        If String.IsNullOrEmpty(EmployeeRecognition.EmployeeNumber) Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeRecognition, String)(Function(T) T.EmployeeNumber))
        End If

        If EmployeeRecognition.RecognitionDate = Nothing Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeRecognition, Date)(Function(T) T.RecognitionDate))
        End If

        Dim pmTerminationDate As Date? = GetEmployee(EmployeeRecognition.ClusterCode, EmployeeRecognition.PropertyCode, EmployeeRecognition.EmployeeNumber).TerminationDate
        If pmTerminationDate.HasValue AndAlso pmTerminationDate.Value <> Nothing Then
            Dim pmRecognitionDate As Date = EmployeeRecognition.RecognitionDate

            ' Comparing a Date with a Date? gives a Boolean?. The termination date has a value
            ' here, so the result is True or False, and a recognition dated on the termination day
            ' passes.
            Dim pmRecognitionDateGreaterThanEmployeeTerminationDate As Boolean? = pmRecognitionDate > pmTerminationDate

            If pmRecognitionDateGreaterThanEmployeeTerminationDate Then
                Throw New EmployeeRecognitionDateGreaterThanEmployeeTerminationDateException
            End If
        End If
    End Sub


    End Class

End Namespace
