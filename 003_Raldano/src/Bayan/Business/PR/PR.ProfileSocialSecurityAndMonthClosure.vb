' Implements the payroll side of two workflows: saving an employee's social security details, and
' viewing and running month closure. The social security update copies view fields onto the
' employee entity loaded through GetHR and runs a validation before calling UpdateEmployee. The
' closure view gathers the employees and workflow requests to review before a month is closed.
' StartMonthClosure validates a payroll month, runs the posting steps in a fixed order, and marks
' the month posted. It then creates the next payroll month, seeds its daily sheet, and calls
' SaveChanges once at the end.
Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits Base.BusinessManagerBase
    Implements Interfaces.PR.IPR

#Region "Profile Part"

#Region "SocialSecurity Details"

    ''' <summary>
    ''' Copies the seven social security values from the view onto the employee loaded by cluster,
    ''' property and employee number. Whichever branch runs, the entity goes through
    ''' ValidateUpdateEmployeeProfileSocialSecurityDetails before UpdateEmployee(…, True) is called.
    ''' </summary>
    Public Sub UpdateEmployeeProfileSocialSecurityDetails(EmployeeSocialSecurityDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.SocialSecurityDetails) Implements Interfaces.PR.IPR.UpdateEmployeeProfileSocialSecurityDetails
        Dim UpdatedEmployee As Entities.Employee = GetHR.GetEmployee(EmployeeSocialSecurityDetails.ClusterCode, EmployeeSocialSecurityDetails.PropertyCode, EmployeeSocialSecurityDetails.EmployeeNumber)
        Dim Employee As Entities.Employee = UpdatedEmployee
        With UpdatedEmployee
            .SSMember = EmployeeSocialSecurityDetails.SocialSecurityMember
            .SSNumber = EmployeeSocialSecurityDetails.SocialSecurityNumber
            .SSReturn = EmployeeSocialSecurityDetails.ReturnSocialSecurity
            .SSSalary = EmployeeSocialSecurityDetails.SocialSecuritySalary
            .SSEnrollmentDate = EmployeeSocialSecurityDetails.SocialSecurityEnrollmentDate
            .SSEmployeeShare = EmployeeSocialSecurityDetails.SocialSecurityEmployeeShare
            .SSEmployerShare = EmployeeSocialSecurityDetails.SocialSecurityEmployerShare
        End With
        If CheckIfOnlySocislSecurityNumberOnlyChange(OriginalEmployeeEntity:=Employee, UpdatedEmployeeEntity:=UpdatedEmployee) Then
            ValidateUpdateEmployeeProfileSocialSecurityDetails(Employee)
            UpdateEmployee(Employee, True)
        Else
            ValidateUpdateEmployeeProfileSocialSecurityDetails(UpdatedEmployee)
            UpdateEmployee(UpdatedEmployee, True)
        End If
    End Sub

    ''' <summary>
    ''' A blocked employee can be saved only when the change is limited to the social security
    ''' number. For members, the salary, employee share and employer share are each required and
    ''' must not be negative, checked in that order; the first failure throws with the property name
    ''' of the field. Non-members skip these field checks.
    ''' </summary>
    Private Sub ValidateUpdateEmployeeProfileSocialSecurityDetails(Employee As Entities.Employee)
        Dim OriginalEmployee As Entities.Employee = GetHR.GetEmployee(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
        ' OriginalEmployee is reloaded by key so that CheckIfOnlySocislSecurityNumberOnlyChange
        ' compares the stored record with the entity passed in.
        If GetST.EmployeeIsBlocked(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) AndAlso Not CheckIfOnlySocislSecurityNumberOnlyChange(OriginalEmployee, Employee) Then
            Throw New Entities.Extensions.EmployeeIsBlockedException
        End If

        If Employee.SSMember Then
            If Employee.SSSalary Is Nothing Then
                Throw New Entities.Extensions.RequiredFieldException(Core.MainHelper.GetPropertyName(Function(T As Entities.Employee) (T.SSSalary)))
            ElseIf Employee.SSSalary < 0 Then
                Throw New Entities.Extensions.InvalidValueException(Core.MainHelper.GetPropertyName(Function(T As Entities.Employee) (T.SSSalary)))
            End If

            If Employee.SSEmployeeShare Is Nothing Then
                Throw New Entities.Extensions.RequiredFieldException(Core.MainHelper.GetPropertyName(Function(T As Entities.Employee) (T.SSEmployeeShare)))
            ElseIf Employee.SSEmployeeShare < 0 Then
                Throw New Entities.Extensions.InvalidValueException(Core.MainHelper.GetPropertyName(Function(T As Entities.Employee) (T.SSEmployeeShare)))
            End If

            If Employee.SSEmployerShare Is Nothing Then
                Throw New Entities.Extensions.RequiredFieldException(Core.MainHelper.GetPropertyName(Function(T As Entities.Employee) (T.SSEmployerShare)))
            ElseIf Employee.SSEmployerShare < 0 Then
                Throw New Entities.Extensions.InvalidValueException(Core.MainHelper.GetPropertyName(Function(T As Entities.Employee) (T.SSEmployerShare)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when SSNumber differs and all six other social security fields compare
    ''' equal. For example, if the number changes and SSSalary goes from 500 to 600, the result is
    ''' False. With VB nullable comparison, a field that is Nothing on either side makes its
    ''' equality unknown, and the If treats that as False.
    ''' </summary>
    Private Function CheckIfOnlySocislSecurityNumberOnlyChange(OriginalEmployeeEntity As Entities.Employee, UpdatedEmployeeEntity As Entities.Employee) As Boolean
        Dim IsUpdated As Boolean = False
        If OriginalEmployeeEntity.SSNumber <> UpdatedEmployeeEntity.SSNumber Then
            If OriginalEmployeeEntity.SSEmployeeShare = UpdatedEmployeeEntity.SSEmployeeShare AndAlso OriginalEmployeeEntity.SSEmployerShare = UpdatedEmployeeEntity.SSEmployerShare AndAlso OriginalEmployeeEntity.SSEnrollmentDate = UpdatedEmployeeEntity.SSEnrollmentDate AndAlso OriginalEmployeeEntity.SSMember = UpdatedEmployeeEntity.SSMember AndAlso OriginalEmployeeEntity.SSReturn = UpdatedEmployeeEntity.SSReturn AndAlso OriginalEmployeeEntity.SSSalary = UpdatedEmployeeEntity.SSSalary Then
                IsUpdated = True
            End If
        End If

        If IsUpdated Then Return True Else Return False
    End Function

#End Region

#End Region

#Region "Month Closure Views"

    Public Function GetMonthClosureMainDetailsView(ClusterCode As String, PropertyCode As String, PayMonth As String) As Entities.Extensions.Views.Payroll.MonthClosure.MainDetails Implements Interfaces.PR.IPR.GetMonthClosureMainDetailsView
        ' Finds employees not active in the pay month who have no calculation date, no net salary
        ' and no monthly net pay. The query is deferred, so GetMonthlyPayrolls and the per-row
        ' activity check run only when ToList is called below.
        Dim TerminatedEmployeesWithNoCalculation As IEnumerable(Of Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails) = _
            (From T In GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth).AsEnumerable
             Let IsEmployeeActive = IsEmployeeActiveDuringPayRollMonth(T.ClusterCode, T.PropertyCode, T.EmployeeNumber, T.PayrollMonth.PayMonth)
             Where IsEmployeeActive = False AndAlso T.LastCalculationDate Is Nothing AndAlso T.NetSalary Is Nothing AndAlso T.MonthlyNetPay Is Nothing
             Select New Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails(T))

        ' Makes its own call to GetMonthlyPayrolls and keeps inactive employees with either pay
        ' figure below zero. Because of nullable logic with OrElse, NetSalary = Nothing and
        ' MonthlyNetPay = -5 is included, while both being Nothing excludes the row.
        Dim TerminatedEmployeesWithNegativeSalaries As IEnumerable(Of Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails) = _
            (From T In GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth).AsEnumerable
             Let IsEmployeeActive = IsEmployeeActiveDuringPayRollMonth(T.ClusterCode, T.PropertyCode, T.EmployeeNumber, T.PayrollMonth.PayMonth)
             Where IsEmployeeActive = False AndAlso (T.NetSalary < 0 OrElse T.MonthlyNetPay < 0)
             Select New Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails(T))

        Dim WorkFlowRequestsForPosting As List(Of Entities.WFRequest) = GetUnpostedWorkFlowRequests(ClusterCode, PropertyCode, PayMonth)
        Dim UnitHeadTerminatedEmployees As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) = GetUnitHeadTerminatedEmployeesView(ClusterCode, PropertyCode)
        Dim MonthClosureMainDetailsView As New Entities.Extensions.Views.Payroll.MonthClosure.MainDetails
        With MonthClosureMainDetailsView
            .EmployeesWithNegativeSalaries = TerminatedEmployeesWithNegativeSalaries.ToList
            .TerminatedEmployeesWithNoCalculation = TerminatedEmployeesWithNoCalculation.ToList
            .WorkFlowRequestsForPosting = WorkFlowRequestsForPosting
            .UnitHeadTerminatedEmployees = UnitHeadTerminatedEmployees
            ' Current employees without calculation come from a separate helper and are not
            ' filtered here.
            .CurrentEmployeesWithNoCalculation = GetCurrentEmployeesWithoutCalculation(ClusterCode, PropertyCode, PayMonth)
        End With
        Return MonthClosureMainDetailsView
    End Function

#End Region

#Region "Month Closure Posting"

    ''' <summary>
    ''' The posting steps run in this order, and each one receives the same _DisableNotification
    ''' flag. The employee list is loaded after the posting steps, so UpdateVacationCurrentBalances
    ''' works on the state that those steps leave behind.
    ''' </summary>
    Public Sub StartMonthClosure(ClusterCode As String, PropertyCode As String, PayMonth As String, BackupDatabase As Boolean, UserID As Integer) Implements Interfaces.PR.IPR.StartMonthClosure
        Dim OriginalPayrollMonth As Entities.PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
        ' Validation runs before any posting, so a failure here stops the closure before any step
        ' has touched the month.
        ValidateStartMonthClosure(OriginalPayrollMonth)
        Dim _DisableNotification As Boolean = False

        PostEmployeeVacations(OriginalPayrollMonth, _DisableNotification)
        PostEmployeeTickets(OriginalPayrollMonth, _DisableNotification)
        UpdateLoanPaidAmount(OriginalPayrollMonth.ClusterCode, OriginalPayrollMonth.PropertyCode, OriginalPayrollMonth, _DisableNotification)
        PostEmployeeOverTime(OriginalPayrollMonth, _DisableNotification)
        PostCareerTramination(OriginalPayrollMonth, _DisableNotification)
        PostEmployeeMovements(OriginalPayrollMonth, _DisableNotification)

        Dim AllEmployees As IQueryable(Of Entities.Employee) = GetHR.GetEmployees(ClusterCode, PropertyCode, False)
        ' Materialized once, so the vacation balance update iterates a fixed list instead of
        ' re-running the query.
        Dim Employees As List(Of Entities.Employee) = AllEmployees.ToList()

        UpdateVacationCurrentBalances(OriginalPayrollMonth, Employees, _DisableNotification)
        ArchivedTerminatedEmployees(OriginalPayrollMonth, _DisableNotification)
        ClosedWorkFlowRequests(OriginalPayrollMonth, _DisableNotification)

        ' The posted flag, timestamp and user are set on the original month before the next month
        ' is built from it.
        OriginalPayrollMonth.Posted = True
        OriginalPayrollMonth.PostedOn = Now
        OriginalPayrollMonth.PostedBy = UserID


        Dim NextPayrollMonth As New Entities.PayrollMonth
        ' NextPayrollMonth starts empty; the PayMonth read on the next line comes from whatever
        ' InsertNewPayrollMonth sets on this object.
        InsertNewPayrollMonth(OriginalPayrollMonth, NextPayrollMonth, _DisableNotification)
        ' The next month's PayMonth is passed as both range arguments, so the daily sheet is
        ' populated for that single month.
        GetTK.PopulateDailySheet(ClusterCode, PropertyCode, NextPayrollMonth.PayMonth, NextPayrollMonth.PayMonth, False)
        ' SaveChanges(True) is the last call, after every posting step and the insertion of the
        ' new month.
        SaveChanges(True)
    End Sub

#End Region

End Class
End Namespace
