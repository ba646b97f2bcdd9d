' Enforces the business rules for employee suspensions inside the HR manager: validation before
' saving, validation before deleting, the deletion itself, and a test for overlapping suspension
' date ranges. Both validators load the current payroll month, the property, the employee and the
' user's flags. Each then throws a specific exception for the first rule that fails, so a caller
' learns of only one failure per call. Deletion runs its validator before handing the record to
' the persistence layer, which shares the class's DataContext.
#Region "Imports"

Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Entities.Extensions.Parameters
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes
Imports Raldano.Daltedex.Entities.Extensions.SystemViews.Prepayments
Imports Raldano.Daltedex.Entities.Extensions.SystemViews.Employees
Imports Raldano.Daltedex.Entities.Extensions.SystemViews.Rights
Imports System.Data.Entity
Imports System.Transactions
Imports System.Data.Entity.Core
#End Region

Namespace Daltedex.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

#Region "Employee Suspension"

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure: required start date, HR block,
    ''' employee block, closed payroll month, employment dates, end after start, duplicate start
    ''' date, and finally overlaps with suspensions and vacations.
    ''' </summary>
    Private Sub ValidateEmployeeSuspension(EmployeeSuspension As EmployeeSuspension, UserID As Integer)

        'Validate start date
        If EmployeeSuspension.StartDate = Nothing Then
            ' A start date equal to Nothing is the default Date value, so it counts as not filled
            ' in.
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeSuspension, Date)(Function(T) T.StartDate))
        End If

        'Get current payroll month
        Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode)

        'Check the use of its property (if its blocked for no-super users)
        Dim Property_ As [Property] = GetST().GetProperty(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode)

        'Get employee
        Dim Employee As Employee = GetEmployee(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, EmployeeSuspension.EmployeeNumber)

        'Get user flags
        Dim UserFlags_ As UserFlags = GetST().GetUserFlags(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, UserID)

        ' When HR is blocked on the property, only users with the CanBlockHumanResources flag get
        ' past this point to the remaining checks.
        If Property_.HRBlocked And Not UserFlags_.CanBlockHumanResources Then
            Throw New HumanResourcesIsBlockedException()
        ElseIf IsEmployeeBlocked(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, EmployeeSuspension.EmployeeNumber, CurrentPayrollMonth.PayMonth) Then
            Throw New EmployeeIsBlockedException()
        ElseIf EmployeeSuspension.StartDate < CurrentPayrollMonth.FirstDate Then
            ' A start before the first date of the current payroll month falls in a closed month.
            ' For example, if the current month starts 1 May, a start of 30 April is rejected.
            Throw New EmployeeSuspensionStartDateInClosedMonthException()
        ElseIf EmployeeSuspension.StartDate < Employee.StartDate Then
            Throw New EmployeeSuspensionStartDateLessThanEmployeeStartDateException()
        ElseIf Employee.TerminationDate.HasValue Then
            ' For a terminated employee, the suspension must lie within employment: it must start
            ' no later than the termination date, and it must have an end date that is also no
            ' later than that date.
            If EmployeeSuspension.StartDate > Employee.TerminationDate Then
                Throw New SuspensionStartDateGreaterThanEmployeeTerminationDateException()
            ElseIf Not EmployeeSuspension.EndDate.HasValue Then
                ' An open-ended suspension cannot be kept for an employee who already has a
                ' termination date.
                Throw New SuspensionEndDateIsRequiredForTerminatedEmployeeException()
            ElseIf EmployeeSuspension.EndDate.HasValue AndAlso Employee.TerminationDate < EmployeeSuspension.EndDate Then
                Throw New SuspensionEndDateGreaterThanEmployeeTerminationDateException()
            End If
        End If

        ' An end date equal to New Date (the default Date) is treated like no end date. So only a
        ' real end earlier than the start is rejected, such as a start of 10 June with an end of 5
        ' June.
        If EmployeeSuspension.EndDate.HasValue AndAlso EmployeeSuspension.EndDate <> New Date AndAlso EmployeeSuspension.StartDate > EmployeeSuspension.EndDate Then
            Throw New InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeSuspension, Date?)(Function(T) T.EndDate))
        End If

        'Check if the employee suspension is already exist or not
        Dim EmployeeSuspensions As IQueryable(Of EmployeeSuspension) = GetEmployeeSuspensions(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, EmployeeSuspension.EmployeeNumber)

        ' Skipping the record's own SuspensionID lets an edited suspension keep its start date
        ' without counting as its own duplicate.
        If EmployeeSuspensions.Count(Function(x) x.StartDate = EmployeeSuspension.StartDate AndAlso x.SuspensionID <> EmployeeSuspension.SuspensionID) > 0 Then
            Throw New DuplicateKeyException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeSuspension, Date)(Function(T) T.StartDate))
        End If

        'Check if the employee suspension overlaps another suspension or a vacation
        If EmployeeSuspensionOvelapExists(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, EmployeeSuspension.EmployeeNumber, EmployeeSuspension.SuspensionID, EmployeeSuspension.StartDate, EmployeeSuspension.EndDate) Then
            Throw New SuspensionOverlappingException()
        End If
        ' No SuspensionID is passed here, so any vacation touching the range counts.
        If EmployeeSuspensionOvelapExistsWithVacation(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, EmployeeSuspension.EmployeeNumber, EmployeeSuspension.StartDate, EmployeeSuspension.EndDate) Then
            Throw New SuspensionOverlappingWithVacationException()
        End If

    End Sub

    ''' <summary>
    ''' Applies the same block and closed-month checks as saving, then refuses the delete while any
    ''' prepayment still references the suspension.
    ''' </summary>
    Private Sub ValidateDeleteEmployeeSuspension(EmployeeSuspension As EmployeeSuspension, UserID As Integer)

        Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode)

        'Check the use of its property (if its blocked for no-super users)
        Dim Property_ As [Property] = GetST().GetProperty(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode)

        'Get employee
        Dim Employee As Employee = GetEmployee(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, EmployeeSuspension.EmployeeNumber)

        'Get user flags
        Dim UserFlags_ As UserFlags = GetST().GetUserFlags(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, UserID)

        If Property_.HRBlocked And Not UserFlags_.CanBlockHumanResources Then
            Throw New HumanResourcesIsBlockedException()
        ElseIf IsEmployeeBlocked(EmployeeSuspension.ClusterCode, EmployeeSuspension.PropertyCode, EmployeeSuspension.EmployeeNumber, CurrentPayrollMonth.PayMonth) Then
            Throw New EmployeeIsBlockedException()
        ElseIf EmployeeSuspension.StartDate < CurrentPayrollMonth.FirstDate Then
            ' A suspension starting in a closed payroll month cannot be removed.
            Throw New DeleteEmployeeSuspensionStartDateException()
        End If

        Dim UsedEntitiesNames As New List(Of String)

        Dim ReferencedEntities As String = New EntityType(GetType(EmployeeSuspension).Name).EntityName

        ' One entity name is added for each linked prepayment. Two prepayments give two identical
        ' names, and any entry at all means the suspension is in use.
        UsedEntitiesNames = (From x In EmployeeSuspension.EmployeePrepayments
                             Select New EntityType(GetType(EmployeePrepayment).Name).EntityName).ToList()


        If UsedEntitiesNames.Count > 0 Then
            ' The exception carries the suspension's entity name, its ID, and the referencing
            ' entity names.
            Throw New EntityInUseException(ReferencedEntities, EmployeeSuspension.SuspensionID, New EntityType(GetType(EmployeePrepayment).Name).EntityName, UsedEntitiesNames)
        End If

    End Sub

    ''' <summary>
    ''' Validation comes first, so nothing reaches the persistence layer when a rule fails.
    ''' </summary>
    Private Sub DeleteEmployeeSuspension(EmployeeSuspension As EmployeeSuspension, UserID As Integer)

        ValidateDeleteEmployeeSuspension(EmployeeSuspension, UserID)

        Dim EmployeeSuspensionPrst As New EmployeeSuspensionPrst(DataContext)
        EmployeeSuspensionPrst.Delete(EmployeeSuspension, True)
    End Sub

    ''' <summary>
    ''' Two ranges overlap when each one starts no later than the other ends, with a missing end
    ''' date meaning the range is open. Endpoints are inclusive: 1–10 March overlaps an existing
    ''' suspension that starts 10 March.
    ''' </summary>
    Private Function EmployeeSuspensionOvelapExists(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SuspensionID As Integer, StartDate As Date, EndDate As Date?)

        ' A SuspensionID of 0 marks a suspension that has not been saved yet, so every existing
        ' suspension is compared. Otherwise the record itself is left out.
        If (From Suspension In GetEmployeeSuspensions(ClusterCode, PropertyCode, EmployeeNumber) Where (SuspensionID = 0 OrElse Suspension.SuspensionID <> SuspensionID) _
            AndAlso (Not EndDate.HasValue OrElse Suspension.StartDate <= EndDate) _
            AndAlso (Not Suspension.EndDate.HasValue OrElse Suspension.EndDate >= StartDate)).FirstOrDefault() IsNot Nothing Then

            Return True
        Else
            Return False
        End If

    End Function

#End Region

End Class
End Namespace
