' Validates, applies and reverses employee contract movements for marital state and ticket
' entitlements. Validation looks up the latest other movement of the same kind, passes its start
' date to the shared start-date check, then rejects a movement whose old and new values all match.
' Inserting a ticket movement first writes the new values onto the employee through
' UpdateEmployeeTicketDetails, then adds the movement. Deleting one restores the old values only
' if the movement is already effective, then removes it. The Commit flag passed to SaveChanges
' decides whether the pending work is saved.
Imports Raldano.Bayan.DataContext.DBContext
Imports System.Data.Entity
Imports Raldano.Bayan.Entities.Extensions.FilterExpressions
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.Entity.SqlServer
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Core
Imports Raldano.Bayan.Entities.Enums
Imports Raldano.Core.Security
Imports System.Linq.Expressions
Imports System.Data.SqlClient
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.BusinessManagers.TK
Imports Raldano.Bayan.BusinessManagers.ST
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits Raldano.Bayan.Base.BusinessManagerBase

#Region "Employee Contract Data Bayan"

    ''' <summary>
    ''' The start date is checked against the previous marital state movement's start date, or
    ''' against Nothing when there is none. A movement whose old and new codes are equal is rejected
    ''' with ThereisNoChangesException, naming NewContractMaritalStateCode as the field.
    ''' </summary>
    Private Sub ValidateEmployeeMovementContractMaritalState(ByVal Employee As Entities.Employee, ByVal EmployeeMovementContractMaritalState As Entities.EmployeeMovementContractMaritalState, ByVal CurrentPayrollMonth As Entities.PayrollMonth)
        Dim Previous = GetPreviousEmployeeContractMaritalStateMovement(Employee, EmployeeMovementContractMaritalState)
        ValidateEmployeeMovementStartDate(Employee, EmployeeMovementContractMaritalState.StartDate, CurrentPayrollMonth, Previous?.StartDate)
        Dim EntityName As String = New EntityType(GetType(EmployeeMovementContractMaritalState).Name).EntityName

        If EmployeeMovementContractMaritalState.OldContractMaritalStateCode = EmployeeMovementContractMaritalState.NewContractMaritalStateCode Then _
            Throw New ThereisNoChangesException(EntityName, MainHelper.GetPropertyName(Of EmployeeMovementContractMaritalState, String)(Function(x) x.NewContractMaritalStateCode))
    End Sub

    ''' <summary>
    ''' Filtering on MovementID keeps the movement being validated out of the results, so an update
    ''' is not compared with its own stored row. The descending StartDate order makes FirstOrDefault
    ''' return the latest remaining movement, or Nothing when none exists.
    ''' </summary>
    Private Function GetPreviousEmployeeContractMaritalStateMovement(ByVal Employee As Entities.Employee, ByVal EmployeeMovementContractMaritalState As Entities.EmployeeMovementContractMaritalState) As Entities.EmployeeMovementContractMaritalState
        Dim res = (From Movement In GetEmployeeMovements(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
                   Where Movement.EmployeeMovementContractMaritalState IsNot Nothing AndAlso Movement.EmployeeMovementContractMaritalState.MovementID <> EmployeeMovementContractMaritalState.MovementID
                   Order By Movement.EmployeeMovementContractMaritalState.StartDate Descending
                   Select MaritalStateMovement = Movement.EmployeeMovementContractMaritalState).FirstOrDefault()
        Return res
    End Function
#End Region

#Region "Employee Contract Data Ticket"

    Private Sub InsertEmployeeMovementTicketEntitlements(ByVal Employee As Entities.Employee, ByVal EmployeeMovementTicketEntitlements As Entities.EmployeeMovementTicketEntitlement, ByVal CurrentPayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
        ' The False argument leaves saving to the SaveChanges(Commit) call below, so the
        ' employee's ticket details and the new movement row are stored together.
        UpdateEmployeeTicketDetails(Employee, EmployeeMovementTicketEntitlements.StartDate, EmployeeMovementTicketEntitlements.NewTicketEntitlement, EmployeeMovementTicketEntitlements.NewMonthsPerTicketEntitlement, EmployeeMovementTicketEntitlements.NewTicketSectorCode, EmployeeMovementTicketEntitlements.NewTicketClassCode, CurrentPayrollMonth, False)
        DataContext.EmployeeMovementTicketEntitlements.Add(EmployeeMovementTicketEntitlements)
        SaveChanges(Commit)
    End Sub

    Private Sub DeleteEmployeeMovementTicketEntitlements(ByVal Employee As Entities.Employee, ByVal EmployeeMovementTicketEntitlements As Entities.EmployeeMovementTicketEntitlement, ByVal CurrentPayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
        ' Only a movement starting on or before the last date of the current payroll month has
        ' already been applied to the employee record, so only that case is rolled back. A
        ' movement dated after that last date is just removed and the employee is left unchanged.
        If EmployeeMovementTicketEntitlements.StartDate <= CurrentPayrollMonth.LastDate Then
            Dim EmployeePrst As EmployeePrst = New EmployeePrst(DataContext)
            Employee.TicketEntitlement = EmployeeMovementTicketEntitlements.OldTicketEntitlement
            ' A missing old month count is restored as 0, because GetValueOrDefault turns Nothing
            ' into the type's default.
            Employee.MonthsPerTicketEntitlement = EmployeeMovementTicketEntitlements.OldMonthsPerTicketEntitlement.GetValueOrDefault
            Employee.TicketSectorCode = IIf(EmployeeMovementTicketEntitlements.OldTicketSectorCode IsNot Nothing, EmployeeMovementTicketEntitlements.OldTicketSectorCode, Nothing)
            Employee.TicketClassCode = IIf(EmployeeMovementTicketEntitlements.OldTicketClassCode IsNot Nothing, EmployeeMovementTicketEntitlements.OldTicketClassCode, Nothing)
            ' The employee is restored before the movement is removed, and both steps take the
            ' same Commit flag.
            EmployeePrst.Update(Employee, Commit)
        End If

        DataContext.EmployeeMovementTicketEntitlements.Remove(EmployeeMovementTicketEntitlements)
        SaveChanges(Commit)
    End Sub

    ''' <summary>
    ''' Insert and update apply the same rule set by delegating to
    ''' ValidateEmployeeMovementTicketEntitlement.
    ''' </summary>
    Private Sub ValidateInsertEmployeeMovementTicketEntitlement(ByVal Employee As Entities.Employee, ByVal EmployeeMovementTicketEntitlement As Entities.EmployeeMovementTicketEntitlement, ByVal EmployeeMovementDependantTicketEntitlements As ICollection(Of Entities.EmployeeMovementDependantTicketEntitlement), ByVal CurrentPayrollMonth As Entities.PayrollMonth)
        ValidateEmployeeMovementTicketEntitlement(Employee, EmployeeMovementTicketEntitlement, EmployeeMovementDependantTicketEntitlements, CurrentPayrollMonth)
    End Sub

    Private Sub ValidateUpdateEmployeeMovementTicketEntitlement(ByVal Employee As Entities.Employee, ByVal EmployeeMovementTicketEntitlement As Entities.EmployeeMovementTicketEntitlement, ByVal EmployeeMovementDependantTicketEntitlements As ICollection(Of Entities.EmployeeMovementDependantTicketEntitlement), ByVal CurrentPayrollMonth As Entities.PayrollMonth)
        ValidateEmployeeMovementTicketEntitlement(Employee, EmployeeMovementTicketEntitlement, EmployeeMovementDependantTicketEntitlements, CurrentPayrollMonth)
    End Sub

    Private Sub ValidateEmployeeMovementTicketEntitlement(ByVal Employee As Entities.Employee, ByVal EmployeeMovementTicketEntitlement As Entities.EmployeeMovementTicketEntitlement, ByVal EmployeeMovementDependantTicketEntitlements As ICollection(Of Entities.EmployeeMovementDependantTicketEntitlement), ByVal CurrentPayrollMonth As Entities.PayrollMonth)
        Dim Previous = GetPreviousEmployeeMovementTicketEntitlement(Employee, EmployeeMovementTicketEntitlement)
        Dim EntityName As String = New EntityType(GetType(EmployeeMovementTicketEntitlement).Name).EntityName

        ValidateEmployeeMovementStartDate(Employee, EmployeeMovementTicketEntitlement.StartDate, CurrentPayrollMonth, Previous?.StartDate)

        ' This flag is passed to the dependant check. The no-change case throws, so any call that
        ' reaches that check does so with Updated set to True.
        Dim Updated As Boolean = False

        ' Month counts are compared with GetValueOrDefault, so a missing value equals 0. For
        ' example, old Nothing and new 0 with the other fields equal counts as no change and
        ' throws.
        If EmployeeMovementTicketEntitlement.OldTicketEntitlement = EmployeeMovementTicketEntitlement.NewTicketEntitlement _
        AndAlso EmployeeMovementTicketEntitlement.OldMonthsPerTicketEntitlement.GetValueOrDefault = EmployeeMovementTicketEntitlement.NewMonthsPerTicketEntitlement.GetValueOrDefault _
        AndAlso EmployeeMovementTicketEntitlement.OldTicketClassCode = EmployeeMovementTicketEntitlement.NewTicketClassCode _
        AndAlso EmployeeMovementTicketEntitlement.OldTicketSectorCode = EmployeeMovementTicketEntitlement.NewTicketSectorCode Then

            Throw New ThereisNoChangesException(EntityName, MainHelper.GetPropertyName(Of EmployeeMovementTicketEntitlement, Boolean)(Function(x) x.NewTicketEntitlement))
        Else
            Updated = True
        End If

        ' When the new entitlement is on, each of months, class and sector must be present on at
        ' least one side, old or new. Otherwise a RequiredFieldException names the matching New
        ' property. A turned-off entitlement skips these checks.
        If EmployeeMovementTicketEntitlement.NewTicketEntitlement Then
            If EmployeeMovementTicketEntitlement.OldMonthsPerTicketEntitlement Is Nothing AndAlso EmployeeMovementTicketEntitlement.NewMonthsPerTicketEntitlement Is Nothing Then _
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(t As EmployeeMovementTicketEntitlement) t.NewMonthsPerTicketEntitlement))

            If EmployeeMovementTicketEntitlement.OldTicketClassCode Is Nothing AndAlso EmployeeMovementTicketEntitlement.NewTicketClassCode Is Nothing Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(t As EmployeeMovementTicketEntitlement) t.NewTicketClassCode))

            If EmployeeMovementTicketEntitlement.OldTicketSectorCode Is Nothing AndAlso EmployeeMovementTicketEntitlement.NewTicketSectorCode Is Nothing Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(t As EmployeeMovementTicketEntitlement) t.NewTicketSectorCode))
        End If

        ' Dependant ticket movements are validated against the same employee and payroll month
        ' only after the main movement passes every check above.
        ValidateEmployeeMovementDependantTicketEntitlement(Employee, EmployeeMovementDependantTicketEntitlements, CurrentPayrollMonth, Updated)
    End Sub
#End Region

End Class
End Namespace
