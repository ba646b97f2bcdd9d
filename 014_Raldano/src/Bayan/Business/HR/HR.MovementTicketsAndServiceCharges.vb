' Keeps employee movement records of three kinds, ticket entitlement, dependant ticket entitlement
' and service charge, in step with the employee and dependant master records inside the HR
' business manager. The "previous movement" lookups read the employee's movements through
' GetEmployeeMovements, drop the record being handled by comparing MovementID, and keep the one
' with the latest StartDate. Service-charge validation feeds that previous start date into the
' shared start-date check. Inserts first push the new values onto the master record and then add
' the movement to DataContext. Deletes restore the old values only for movements dated on or
' before the current payroll month's last date, then remove the row and call SaveChanges with the
' caller's Commit flag.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Persistence
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements Raldano.Bayan.Interfaces.HR.IHR

#Region "EmployeeMovement"

#Region "EmployeeMovementTicketEntitlement"

    ''' <summary>
    ''' Returns the latest ticket entitlement on any other movement of the employee, or Nothing when
    ''' there is none; with entitlements starting in January, March and May and the given one being
    ''' May's, March's is returned.
    ''' </summary>
    Private Function GetPreviousEmployeeMovementTicketEntitlement(ByVal Employee As Employee _
                                                                  , ByVal EmployeeMovementTicketEntitlement As EmployeeMovementTicketEntitlement _
                                                                  ) As EmployeeMovementTicketEntitlement
        Return (From Movement In GetEmployeeMovements(Employee.ClusterCode, _
                                                      Employee.PropertyCode, _
                                                      Employee.EmployeeNumber) _
                Where Movement.EmployeeMovementTicketEntitlement IsNot Nothing AndAlso Movement.EmployeeMovementTicketEntitlement.MovementID <> EmployeeMovementTicketEntitlement.MovementID _
                Order By Movement.EmployeeMovementTicketEntitlement.StartDate Descending _
                Select MovementTicketEntitlement = Movement.EmployeeMovementTicketEntitlement).FirstOrDefault
    End Function

#End Region

#Region "EmployeeMovementDependantTicketEntitlements"

    ''' <summary>
    ''' Finds the latest dependant ticket entitlement on another movement of the same employee.
    ''' </summary>
    Private Function GetPreviousEmployeeMovementDependantTicketEntitlements( _
                                                                        ByVal Employee As Employee _
                                                                       , ByVal EmployeeMovementDependantTicketEntitlements As EmployeeMovementDependantTicketEntitlement
                                                                       ) As EmployeeMovementDependantTicketEntitlement
        ' All dependant entitlements of every movement are flattened into one list, and only
        ' MovementID is compared later, so entitlements of any dependant of the employee are
        ' candidates.
        Dim List As List(Of EmployeeMovementDependantTicketEntitlement) = (From X In GetEmployeeMovements(Employee.ClusterCode, _
                    Employee.PropertyCode, _
                    Employee.EmployeeNumber).SelectMany(Function(X) X.EmployeeMovementDependantTicketEntitlements) _
                ).ToList
        Return (From Movement In List Where Movement.MovementID <> EmployeeMovementDependantTicketEntitlements.MovementID Order By Movement.StartDate Descending).FirstOrDefault
    End Function

    ''' <summary>
    ''' Records a dependant ticket entitlement movement; this method takes no Commit flag and calls
    ''' no SaveChanges, so persisting the change is left to its caller.
    ''' </summary>
    Private Sub InsertEmployeeMovementDependantTicketEntitlements( _
                                                       ByVal EmployeeMovementDependantTicketEntitlements As EmployeeMovementDependantTicketEntitlement _
                                                       , ByVal PayrollMonth As PayrollMonth _
                                                       )
        ' The dependant's ticket details are updated from the movement's StartDate before the
        ' movement row is added, so both changes sit in the same DataContext.
        UpdateEmployeeDependantTicketDetails(EmployeeMovementDependantTicketEntitlements, _
                                             EmployeeMovementDependantTicketEntitlements.StartDate, _
                                             PayrollMonth, _
                                             False)
        DataContext.EmployeeMovementDependantTicketEntitlements.Add(EmployeeMovementDependantTicketEntitlements)
    End Sub

    ''' <summary>
    ''' Removes a dependant ticket entitlement movement and, when it has already taken effect, puts
    ''' the dependant's previous months-per-ticket value back.
    ''' </summary>
    Private Sub DeleteEmployeeMovementDependantTicketEntitlements( _
                                                          ByVal EmployeeMovementDependantTicketEntitlements As EmployeeMovementDependantTicketEntitlement _
                                                          , ByVal CurrentPayrollMonth As PayrollMonth _
                                                          , ByVal Commit As Boolean _
                                                          )

        ' Only movements dated on or before the current payroll month's last date trigger the
        ' revert; with a month ending 31 March, a movement starting 15 March is reverted while one
        ' starting 1 April is only removed.
        If EmployeeMovementDependantTicketEntitlements.StartDate <= CurrentPayrollMonth.LastDate Then
            Dim Prst As DBContext.EmployeeDependantPrst = New DBContext.EmployeeDependantPrst(DataContext)
            Dim EmployeeDependant As EmployeeDependant = GetEmployeeDependant(EmployeeMovementDependantTicketEntitlements.ClusterCode, EmployeeMovementDependantTicketEntitlements.PropertyCode, _
                                                                              EmployeeMovementDependantTicketEntitlements.EmployeeNumber, _
                                                                              EmployeeMovementDependantTicketEntitlements.DependantNumber)
            ' OldMonthsPerTicketEntitlement is the value the movement replaced, so copying it back
            ' undoes the movement on the dependant record.
            EmployeeDependant.MonthsPerTicketEntitlement = EmployeeMovementDependantTicketEntitlements.OldMonthsPerTicketEntitlement
            Prst.Update(EmployeeDependant, Commit)
        End If
        ' The movement row is removed whether or not the revert ran, and SaveChanges(Commit) then
        ' decides whether everything is persisted now.
        DataContext.EmployeeMovementDependantTicketEntitlements.Remove(EmployeeMovementDependantTicketEntitlements)
        SaveChanges(Commit)
    End Sub

#End Region

#Region "EmployeeMovementServiceCharge"

    ''' <summary>
    ''' Applies a service charge movement to the employee and stores it, in the same order as the
    ''' dependant insert: update first, add second.
    ''' </summary>
    Private Sub InsertEmployeeMovementServiceCharges(ByVal Employee As Employee, ByVal EmployeeMovementServiceCharges As EmployeeMovementServiceCharge, _
                                                       ByVal PayrollMonth As PayrollMonth, ByVal Commit As Boolean)
        ' The employee's points, amount and fixed-amount flag are set from the movement's New
        ' values as of its StartDate, in the given payroll month.
        UpdateEmployeeServiceChargeDetails(Employee, _
                                           EmployeeMovementServiceCharges.StartDate, _
                                           EmployeeMovementServiceCharges.NewSCPoints, _
                                           EmployeeMovementServiceCharges.NewSCAmount, _
                                           EmployeeMovementServiceCharges.NewFixedSCAmount, _
                                           PayrollMonth, False)
        DataContext.EmployeeMovementServiceCharges.Add(EmployeeMovementServiceCharges)
        ' Unlike the dependant insert, this one saves, honouring the caller's Commit flag.
        SaveChanges(Commit)
    End Sub


    Private Sub DeleteEmployeeMovementServiceCharges(ByVal Employee As Employee, ByVal EmployeeMovementServiceCharges As EmployeeMovementServiceCharge, _
                                                             ByVal CurrentPayrollMonth As PayrollMonth, ByVal Commit As Boolean)

        ' Same cut-off as the dependant delete: only movements dated on or before the current
        ' payroll month's last date restore the employee's Old values.
        If (EmployeeMovementServiceCharges.StartDate <= CurrentPayrollMonth.LastDate) Then
            Dim Prst As DBContext.EmployeePrst = New DBContext.EmployeePrst(DataContext)
            Employee.SCPoints = EmployeeMovementServiceCharges.OldSCPoints
            Employee.FixedSCAmount = EmployeeMovementServiceCharges.OldFixedSCAmount
            Employee.SCAmount = CDec(EmployeeMovementServiceCharges.OldSCAmount)
            Prst.Update(Employee, Commit)
        End If
        DataContext.EmployeeMovementServiceCharges.Remove(EmployeeMovementServiceCharges)

        SaveChanges(Commit)
    End Sub

    ''' <summary>
    ''' Insert and update validation call the same check, so both enforce identical rules.
    ''' </summary>
    Private Sub ValidateInsertEmployeeMovementServiceCharges(ByVal Employee As Employee, ByVal EmployeeMovementServiceCharges As EmployeeMovementServiceCharge, ByVal CurrentPayrollMonth As PayrollMonth)
        ValidateEmployeeMovementServiceCharges(Employee, EmployeeMovementServiceCharges, CurrentPayrollMonth)
    End Sub


    Private Sub ValidateUpdateEmployeeMovementServiceCharges(ByVal Employee As Employee, ByVal EmployeeMovementServiceCharges As EmployeeMovementServiceCharge, ByVal CurrentPayrollMonth As PayrollMonth)
        ValidateEmployeeMovementServiceCharges(Employee, EmployeeMovementServiceCharges, CurrentPayrollMonth)
    End Sub

    Private Sub ValidateEmployeeMovementServiceCharges(ByVal Employee As Employee, ByVal EmployeeMovementServiceCharge As EmployeeMovementServiceCharge, ByVal CurrentPayrollMonth As PayrollMonth)
        ' The previous service charge movement supplies the lower bound for the start-date check;
        ' when there is none, the null-conditional passes Nothing for that date.
        Dim PreviousEmployeeMovementServiceCharge As EmployeeMovementServiceCharge = _
               GetPreviousEmployeeServiceChargeMovement(Employee, EmployeeMovementServiceCharge)
        ValidateEmployeeMovementStartDate(Employee, _
                                          EmployeeMovementServiceCharge.StartDate, _
                                          CurrentPayrollMonth, _
                                          PreviousEmployeeMovementServiceCharge?.StartDate)
        Dim EntityName As String = New EntityType(GetType(EmployeeMovementServiceCharge).Name).EntityName
        ' Rejects a movement that changes nothing; because NewSCAmount is Decimal?, an amount with
        ' no value makes that comparison Nothing, the whole condition is not met and this
        ' exception is not raised.
        If EmployeeMovementServiceCharge.OldSCPoints = EmployeeMovementServiceCharge.NewSCPoints AndAlso _
            EmployeeMovementServiceCharge.OldSCAmount = EmployeeMovementServiceCharge.NewSCAmount AndAlso _
            EmployeeMovementServiceCharge.OldFixedSCAmount = EmployeeMovementServiceCharge.NewFixedSCAmount Then
            ' The error is reported against NewSCPoints, even though all three values were
            ' compared.
            Throw New ThereisNoChangesException(EntityName, Core.MainHelper.GetPropertyName(Function(X As EmployeeMovementServiceCharge) X.NewSCPoints))
        End If
        ' NewFixedSCAmount is a Boolean flag: when it is False, a NewSCAmount value is required,
        ' so points 10 with amount empty and flag False fail, while the same with flag True pass.
        If Not EmployeeMovementServiceCharge.NewFixedSCAmount AndAlso Not EmployeeMovementServiceCharge.NewSCAmount.HasValue Then
            Throw New RequiredFieldException(GetPropertyName(Of EmployeeMovementServiceCharge, Decimal?)(Function(T) T.NewSCAmount))
        End If

    End Sub

    ''' <summary>
    ''' Returns the latest service charge on any other movement of the employee, or Nothing, using
    ''' the same exclusion and ordering as the ticket entitlement lookup.
    ''' </summary>
    Private Function GetPreviousEmployeeServiceChargeMovement(ByVal Employee As Employee, ByVal EmployeeMovementServiceCharge As EmployeeMovementServiceCharge _
                                                              ) As EmployeeMovementServiceCharge
        Return (From Movement In GetEmployeeMovements(Employee.ClusterCode, _
                                                      Employee.PropertyCode, _
                                                      Employee.EmployeeNumber) _
                Where Movement.EmployeeMovementServiceCharge IsNot Nothing AndAlso Movement.EmployeeMovementServiceCharge.MovementID <> EmployeeMovementServiceCharge.MovementID _
                Order By Movement.EmployeeMovementServiceCharge.StartDate Descending
                Select MovementServiceCharge = Movement.EmployeeMovementServiceCharge).FirstOrDefault
    End Function

#End Region

#Region "Employee Movements "

    ''' <summary>
    ''' Returns the ticket entitlement of the employee's most recent movement that has one, or
    ''' Nothing.
    ''' </summary>
    Private Function GetEmployeeMovementTicketEntitlement(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal EmployeeNumber As String) As EmployeeMovementTicketEntitlement
        Dim Employee As Employee = GetEmployee(ClusterCode, _
                                               Propertycode, _
                                               EmployeeNumber)
        ' This query differs from the previous-entitlement lookup: it reads
        ' Employee.EmployeeMovements after GetEmployee, orders by the movement's own StartDate
        ' rather than the entitlement's, and excludes no MovementID.
        Dim EmployeeMovementTicketEntitlement = (From Movement In Employee.EmployeeMovements Where Movement.EmployeeMovementTicketEntitlement IsNot Nothing Order By Movement.StartDate Descending Select MovementTicketEntitlement = Movement.EmployeeMovementTicketEntitlement).FirstOrDefault
        If EmployeeMovementTicketEntitlement IsNot Nothing Then Return EmployeeMovementTicketEntitlement
        Return Nothing
    End Function


#End Region

#End Region

End Class
End Namespace
