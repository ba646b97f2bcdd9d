Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.HR

    ''' <summary>
    ''' Private helpers of HR that 014's HR files call for overtime, attendance
    ''' posting, dependants' documents and ticket entitlements, suspensions and notifications.
    ''' </summary>
    Partial Public Class HR

        ''' <summary>
        ''' Codes that the event and notification code reads by name.
        ''' </summary>
        Private NotInheritable Class Enums

            Private Sub New()
            End Sub

            ''' <summary>
            ''' Notification states; a notification of a disabled event is closed.
            ''' </summary>
            Public Enum NotificationState As Integer
                Disabled = Constants.NotificationStates.Closed
            End Enum

        End Class

        ''' <summary>
        ''' The salary an overtime rate is taken from: the basic salary of the month's payroll (the
        ''' employee's current basic salary when the month has none) plus his allowances of that
        ''' month whose allowance affects the overtime calculation.
        ''' </summary>
        Private Function GetEmployeeOvertimeSalary(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String, EmployeeMonthlyPayroll As MonthlyPayroll) As Decimal
            Dim Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim Salary As Decimal = If(EmployeeMonthlyPayroll IsNot Nothing AndAlso EmployeeMonthlyPayroll.BasicSalary.HasValue, EmployeeMonthlyPayroll.BasicSalary.Value, Employee.CurrentBasicSalary.GetValueOrDefault)
            Dim Month = GetST().GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            Dim Allowances = Employee.EmployeeAllowances.Where(Function(A) A.Allowance IsNot Nothing AndAlso A.Allowance.AffectsOTCalculation AndAlso
                                                                   (Month Is Nothing OrElse (A.StartDate <= Month.LastDate AndAlso (Not A.EndDate.HasValue OrElse A.EndDate.Value >= Month.FirstDate))))
            Return Salary + Allowances.Sum(Function(A) A.AllowanceAmount)
        End Function

        ''' <summary>
        ''' The regular (approved) hours of a labor employee's daily sheets.
        ''' </summary>
        Private Shared Function GetRegularHoursFromDailySheet(DailySheet As List(Of TKDailySheet)) As Decimal
            Return DailySheet.Sum(Function(TK) TK.ApprovedHours.GetValueOrDefault)
        End Function

        Private Sub ValidateUpdateEmployeeDependantOfficialDocument(OfficialDocument As EmployeeDependantOfficialDocument)
            ValidateEmployeeDependantOfficialDocument(Constants.TransTypeEnum.Update, OfficialDocument)
        End Sub

        ''' <summary>
        ''' Each dependant of a ticket entitlement movement must be one of the employee's dependants;
        ''' when the employee's own entitlement is unchanged, some dependant's months must change.
        ''' </summary>
        Private Sub ValidateEmployeeMovementDependantTicketEntitlement(Employee As Employee, EmployeeMovementDependantTicketEntitlements As ICollection(Of EmployeeMovementDependantTicketEntitlement), CurrentPayrollMonth As PayrollMonth, Updated As Boolean)
            If EmployeeMovementDependantTicketEntitlements Is Nothing Then Exit Sub
            For Each DependantEntitlement In EmployeeMovementDependantTicketEntitlements
                If GetEmployeeDependant(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, DependantEntitlement.DependantNumber) Is Nothing Then
                    Throw New EntityNotExistException()
                End If
            Next
            If Not Updated AndAlso EmployeeMovementDependantTicketEntitlements.All(Function(D) D.OldMonthsPerTicketEntitlement.GetValueOrDefault = D.NewMonthsPerTicketEntitlement.GetValueOrDefault) Then
                Dim EntityName As String = New AnonymousTypes.EntityType(GetType(EmployeeMovementDependantTicketEntitlement).Name).EntityName
                Throw New ThereisNoChangesException(EntityName, Raldano.Core.MainHelper.GetPropertyName(Of EmployeeMovementDependantTicketEntitlement, Integer?)(Function(x) x.NewMonthsPerTicketEntitlement))
            End If
        End Sub

        ''' <summary>
        ''' Whether the suspension period (open-ended without an end date) overlaps a regular
        ''' vacation of the employee; both ends are inclusive.
        ''' </summary>
        Private Function EmployeeSuspensionOvelapExistsWithVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, EndDate As Date?) As Boolean
            Dim LastDate As Date = If(EndDate, Date.MaxValue)
            Return GetEmployeeVacations(ClusterCode, PropertyCode, EmployeeNumber).Any(Function(V) V.AdjustmentFlag = "N" AndAlso Not V.Credit AndAlso V.EndDate.HasValue AndAlso
                                                                                        V.StartDate <= LastDate AndAlso V.EndDate.Value >= StartDate)
        End Function

        ''' <summary>
        ''' The active roles (no end date, or ending today or later) of the employees of a property.
        ''' </summary>
        Private Function GetEmployeeActiveRoles(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeeRole)
            Dim Today As Date = Date.Today
            Return DataContext.EmployeeRoles.Where(Function(R) R.ClusterCode = ClusterCode AndAlso R.EmployeePropertyCode = PropertyCode AndAlso
                                                       (Not R.StartDate.HasValue OrElse R.StartDate.Value <= Today) AndAlso (Not R.EndDate.HasValue OrElse R.EndDate.Value >= Today))
        End Function

    End Class

End Namespace
