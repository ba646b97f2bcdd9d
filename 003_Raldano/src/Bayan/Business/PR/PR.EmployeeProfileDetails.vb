' Payroll-side section of the employee profile: read methods project one Employee entity into a
' per-section view object, and update methods load the entity through GetHR, copy only that
' section's editable fields onto it, run a section validator that throws a typed exception on any
' broken rule, and then save with UpdateEmployee(Employee, True). Because every validator runs
' before UpdateEmployee, a thrown exception leaves the employee unsaved. Dependant income-tax
' eligibility is synchronised from an IncomeTaxDetails view. The social security entry points load
' the current payroll month and property setups, then hand everything to overloads that do the
' calculation.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Core
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements Interfaces.PR.IPR

        ''' <summary>
        ''' Makes the dependants listed in the view the income-tax-exempt set and clears the flag on
        ''' all other dependants of the employee, each update going through
        ''' GetHR.UpdateEmployeeDependant with the caller's Commit flag. When
        ''' DependantsIncomeDetailsView is Nothing nothing changes, but an empty, non-null list
        ''' marks every existing dependant as not eligible.
        ''' </summary>
        Private Sub UpdateEmployeeDependantsIncomeDetailsView(ByVal EmployeeIncomeTaxDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.IncomeTaxDetails, ByVal Employee As Entities.Employee, ByVal Commit As Boolean)
            Dim EmployeeDependant As Entities.EmployeeDependant

            Dim AllDependats As New List(Of EmployeeDependant)

            ' Snapshot of the employee's current dependants, used by the second loop to find
            ' dependants the view leaves out.
            AllDependats = Employee.EmployeeDependants.ToList


            If Not EmployeeIncomeTaxDetails.DependantsIncomeDetailsView Is Nothing Then
                'المعالين في الدفوعات
                For Each DependantIncomeDetailsView In EmployeeIncomeTaxDetails.DependantsIncomeDetailsView
                    ' Each dependant is looked up with the key fields carried by the tax details
                    ' view, not those of the Employee argument, so both must refer to the same
                    ' employee for the two loops to agree.
                    EmployeeDependant = GetHR.GetEmployeeDependant(EmployeeIncomeTaxDetails.ClusterCode, EmployeeIncomeTaxDetails.PropertyCode, EmployeeIncomeTaxDetails.EmployeeNumber, DependantIncomeDetailsView.DependantNumber)
                    EmployeeDependant.Student = DependantIncomeDetailsView.Student
                    EmployeeDependant.Unemployed = DependantIncomeDetailsView.Unemployed
                    ' Only dependants named in the view get the flag set; Student and Unemployed
                    ' come from the view, while eligibility is forced to True here.
                    EmployeeDependant.EligibleForIncometaxExemption = True
                    ValidateUpdateEmployeeDependantIncomeTax(EmployeeDependant)
                    GetHR.UpdateEmployeeDependant(EmployeeDependant, Commit)
                Next

                ' المعالين المدرجة غير الموجودة  في الدفعات
                For Each NotInSelectdEmployeeDependant In AllDependats
                    ' Matching is by DependantNumber alone; for example, if the employee has
                    ' dependants 1, 2 and 3 and the view lists 1 and 3, only dependant 2 is set to
                    ' not eligible here.
                    If Not EmployeeIncomeTaxDetails.DependantsIncomeDetailsView.Any(Function(D) D.DependantNumber = NotInSelectdEmployeeDependant.DependantNumber) Then
                        NotInSelectdEmployeeDependant.EligibleForIncometaxExemption = False
                        ValidateUpdateEmployeeDependantIncomeTax(NotInSelectdEmployeeDependant)
                        GetHR.UpdateEmployeeDependant(NotInSelectdEmployeeDependant, Commit)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Builds the main-details view: names, start and current basic salary, bonus eligibility,
        ''' and a nested HR indemnity view carrying the same cluster, property and employee keys.
        ''' </summary>
        Public Function GetEmployeeProfileMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Views.Payroll.EmployeeProfile.MainDetails Implements Interfaces.PR.IPR.GetEmployeeProfileMainDetailsView

            ' Key fields in the result come from the parameters rather than from this entity.
            Dim Employee As Entities.Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            Return New Views.Payroll.EmployeeProfile.MainDetails() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, _
                                                                  .EmployeeShortName = Employee.EmployeeShortName, .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate, _
                                                                  .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, _
                                                                  .EmployeeFullName = Employee.EmployeeFullName, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate, _
                                                                  .StartBasicSalary = Employee.StartBasicSalary, _
                                                                  .CurrentBasicSalary = Employee.CurrentBasicSalary, _
                                                                  .EligibleForBonus = Employee.EligibleForBonus, _
                                                                  .IndemnityDetails = New Views.HR.EmployeeProfile.IndemnityDetails() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, _
                                                                                                                                            .EligibleForIndemnity = Employee.EligibleForIndemnity, .PreviousIndemnityNotPaid = Employee.PreviousIndemnityNotPaid, .IndemnityStartDate = Employee.IndemnityStartDate, .CorporateStartDateAffectsIndemnitySlicesOnly = Employee.CorporateStartDateAffectsIndemnitySlicesOnly}}
        End Function

        ''' <summary>
        ''' Only StartBasicSalary, CurrentBasicSalary and EligibleForBonus are taken from the view;
        ''' the names and the nested indemnity details it carries are ignored on update.
        ''' </summary>
        Public Sub UpdateEmployeeProfileMainDetails(ByVal EmployeeMainDetails As Views.Payroll.EmployeeProfile.MainDetails) Implements Interfaces.PR.IPR.UpdateEmployeeProfileMainDetails
            Dim Employee As Entities.Employee = GetHR.GetEmployee(EmployeeMainDetails.ClusterCode, EmployeeMainDetails.PropertyCode, EmployeeMainDetails.EmployeeNumber)
            Employee.StartBasicSalary = EmployeeMainDetails.StartBasicSalary
            Employee.CurrentBasicSalary = EmployeeMainDetails.CurrentBasicSalary
            Employee.EligibleForBonus = EmployeeMainDetails.EligibleForBonus

            ' Runs on the edited entity before saving, so a rejected change never reaches
            ' UpdateEmployee.
            ValidateUpdateEmployeeProfileMainDetails(Employee)

            UpdateEmployee(Employee, True)
        End Sub

        ''' <summary>
        ''' Rejects main-detail edits for a blocked employee, restricts what may change once the
        ''' employee has a closed monthly payroll, checks the job budget when the property requires
        ''' it, and rejects a negative start salary.
        ''' </summary>
        Private Sub ValidateUpdateEmployeeProfileMainDetails(ByVal Employee As Employee)
            Dim CurrentPR As PayrollMonth = GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)
            Dim Property_ As [Property] = GetST.GetProperty(Employee.ClusterCode, Employee.PropertyCode)
            If GetST.EmployeeIsBlocked(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) Then
                Throw New Raldano.Bayan.Entities.Extensions.EmployeeIsBlockedException
            End If

            Dim EmployeeHasClosedMonthlyPayroll As Boolean = GetHR.EmployeeHasClosedMonthlyPayroll(Employee)
            ' Setup of the bonus-eligibility movement type; its Used flag decides below whether
            ' changing EligibleForBonus is still allowed after a closed payroll.
            Dim SetEligibleForBonusMovementTypeSetup As MovementType = GetST.GetMovementType(Employee.ClusterCode, Global.Raldano.Bayan.Entities.Extensions.Constants.MovementTypes.Bonus_Eligibility_Change)


            ' Second load of the same employee through GetInstant; the checks below compare the
            ' edited entity against it, so a change is detected only if this load returns the
            ' stored values rather than the edited ones.
            Dim CurrentEmployee As Entities.Employee = GetInstant.GetHR.GetEmployee(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)

            Dim PayMonth As String = GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode).PayMonth

            If GetHR.EmployeeHasClosedMonthlyPayroll(Employee) Then
                ' After a closed payroll, toggling bonus eligibility is refused only when the
                ' bonus-eligibility movement type is marked Used; otherwise the toggle passes.
                If CurrentEmployee.EligibleForBonus <> Employee.EligibleForBonus AndAlso SetEligibleForBonusMovementTypeSetup.Used = True Then
                    Throw New Raldano.Bayan.Entities.Extensions.EmployeeHasClosedMonthlyPayroll
                End If
                ' A current salary change is refused only when both the stored and edited values
                ' exist and differ; if either is Nothing this check passes.
                If CurrentEmployee.CurrentBasicSalary.HasValue AndAlso Employee.CurrentBasicSalary.HasValue AndAlso CurrentEmployee.CurrentBasicSalary.Value <> Employee.CurrentBasicSalary.Value Then
                    Throw New Raldano.Bayan.Entities.Extensions.EmployeeHasClosedMonthlyPayroll
                End If

            Else
                ' Before any closed payroll the two salaries must match; Start 500 with Current
                ' 600 throws, while a Nothing CurrentBasicSalary makes the comparison Nothing,
                ' which If treats as False, so it passes.
                If (Employee.StartBasicSalary = Employee.CurrentBasicSalary) = False Then
                    Throw New Raldano.Bayan.Entities.Extensions.CurrenctBasicSalaryMustBeEqualToStartBasicSalaryException
                End If

            End If

            ' Validate Budget
            If Property_.HRSetup.CheckAgainstJobBudgets = True Then
                ' Budget is checked against the start salary for the employee's start year, unit
                ' and occupation, converting from the employee's currency to the property's master
                ' payroll currency within the current payroll month.
                GetHR.ValidateBudget(Employee.ClusterCode, Employee.PropertyCode, Employee.StartDate.Year, Employee.UnitID, Employee.OccupationCode, Employee.EmployeeNumber, Employee.StartBasicSalary, Employee.CurrencyCode, Property_.PayrollSetup.MasterCurrencyCode, CurrentPR, True, False)
            End If

            If String.IsNullOrEmpty(Employee.StartBasicSalary) Then
                Throw New Raldano.Bayan.Entities.Extensions.RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Employee, Decimal)(Function(T) T.StartBasicSalary))
            End If

            ' Zero is accepted; only a negative start salary is rejected, and this runs after the
            ' budget check above.
            If Employee.StartBasicSalary < 0 Then
                Throw New Raldano.Bayan.Entities.Extensions.InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of Employee, Decimal)(Function(T) T.StartBasicSalary))
            End If

        End Sub

        ''' <summary>
        ''' Miscellaneous-details view: the employee's names plus Remarks.
        ''' </summary>
        Public Function GetEmployeeProfileMiscellaneousDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Views.Payroll.EmployeeProfile.MiscellaneousDetails Implements Interfaces.PR.IPR.GetEmployeeProfileMiscellaneousDetailsView
            Dim Employee As Entities.Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            Return New Views.Payroll.EmployeeProfile.MiscellaneousDetails() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, _
                                                                  .EmployeeShortName = Employee.EmployeeShortName, .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate, _
                                                                  .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, _
                                                                  .EmployeeFullName = Employee.EmployeeFullName, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate, _
                                                                  .Remarks = Employee.Remarks}


        End Function

        Public Sub UpdateEmployeeProfileMiscellaneousDetails(ByVal EmployeeMiscellaneousDetails As Views.Payroll.EmployeeProfile.MiscellaneousDetails) Implements Interfaces.PR.IPR.UpdateEmployeeProfileMiscellaneousDetails
            Dim Employee As Entities.Employee = GetHR.GetEmployee(EmployeeMiscellaneousDetails.ClusterCode, EmployeeMiscellaneousDetails.PropertyCode, EmployeeMiscellaneousDetails.EmployeeNumber)
            ' Remarks is the only field taken from the miscellaneous view.
            Employee.Remarks = EmployeeMiscellaneousDetails.Remarks


            ' Kept in the same validate-then-save order as the other section updates.
            ValidateUpdateEmployeeProfileMiscellaneousDetails(Employee)

            UpdateEmployee(Employee, True)
        End Sub

        Private Sub ValidateUpdateEmployeeProfileMiscellaneousDetails(ByVal EMployee As Employee)

        End Sub

        ''' <summary>
        ''' Passes the whole transfer list straight to the HR manager with fixed arguments 0 and
        ''' False; no payroll-side checks run here.
        ''' </summary>
        Public Sub UpdateEmployeeSalaryTransfers(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SalaryTransfers As System.Collections.Generic.List(Of Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.SalaryTransfer)) Implements Interfaces.PR.IPR.UpdateEmployeeSalaryTransfers
            GetHR.UpdateEmployeeSalaryTransfers(ClusterCode, PropertyCode, EmployeeNumber, SalaryTransfers, 0, False)
        End Sub


        ''' <summary>
        ''' Service-charge view: names plus the fixed-amount flag, amount and points, mapped from
        ''' FixedSCAmount, SCAmount and SCPoints.
        ''' </summary>
        Public Function GetEmployeeProfileServiceChargeDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Views.Payroll.EmployeeProfile.ServiceChargeDetails Implements Interfaces.PR.IPR.GetEmployeeProfileServiceChargeDetailsView
            Dim Employee As Entities.Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            Return New Views.Payroll.EmployeeProfile.ServiceChargeDetails() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, _
                                                                  .EmployeeShortName = Employee.EmployeeShortName, .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate, _
                                                                  .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, _
                                                                  .EmployeeFullName = Employee.EmployeeFullName, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate, _
                                                                  .FixedServiceCharge = Employee.FixedSCAmount, _
                                                                  .ServiceChargeAmount = Employee.SCAmount, _
                                                                  .ServiceChargePoints = Employee.SCPoints}

        End Function

        Public Sub UpdateEmployeeProfileServiceChargeDetails(ByVal EmployeeServiceChargeDetails As Views.Payroll.EmployeeProfile.ServiceChargeDetails) Implements Interfaces.PR.IPR.UpdateEmployeeProfileServiceChargeDetails

            Dim Employee As Entities.Employee = GetHR.GetEmployee(EmployeeServiceChargeDetails.ClusterCode, EmployeeServiceChargeDetails.PropertyCode, EmployeeServiceChargeDetails.EmployeeNumber)

            Employee.FixedSCAmount = EmployeeServiceChargeDetails.FixedServiceCharge

            ' The fixed flag chooses which figure is kept and zeroes the other; for example Fixed
            ' True with amount 150 and points 20 saves amount 150 and points 0, while Fixed False
            ' saves amount 0 and points 20.
            If EmployeeServiceChargeDetails.FixedServiceCharge = True Then
                Employee.SCPoints = 0
                Employee.SCAmount = EmployeeServiceChargeDetails.ServiceChargeAmount
            Else
                Employee.SCAmount = 0
                Employee.SCPoints = EmployeeServiceChargeDetails.ServiceChargePoints
            End If

            ' Validates after the amount/points choice, so only the figure actually kept can fail
            ' the sign checks.
            ValidateUpdateEmployeeProfileServiceChargeDetails(Employee)

            UpdateEmployee(Employee, True)
        End Sub

        ''' <summary>
        ''' Rejects edits for a blocked employee and any negative service-charge amount or points.
        ''' </summary>
        Private Sub ValidateUpdateEmployeeProfileServiceChargeDetails(ByVal Employee As Entities.Employee)
            If GetST.EmployeeIsBlocked(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) Then
                Throw New Raldano.Bayan.Entities.Extensions.EmployeeIsBlockedException
            End If

            ' SCAmount is nullable; Nothing passes and zero passes, only a negative value is
            ' rejected.
            If Employee.SCAmount.HasValue AndAlso Employee.SCAmount.Value < 0 Then
                Throw New Raldano.Bayan.Entities.Extensions.InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of Employee, Decimal?)(Function(T) T.SCAmount))

            End If

            ' SCPoints is not nullable, so it is always checked; zero is allowed.
            If Employee.SCPoints < 0 Then
                Throw New Raldano.Bayan.Entities.Extensions.InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of Employee, Decimal)(Function(T) T.SCPoints))

            End If

        End Sub


        ''' <summary>
        ''' Social security view: names plus number, membership, enrollment date, return flag,
        ''' salary and both shares, mapped from the entity's SS fields.
        ''' </summary>
        Public Function GetEmployeeProfileSocialSecurityDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Views.Payroll.EmployeeProfile.SocialSecurityDetails Implements Interfaces.PR.IPR.GetEmployeeProfileSocialSecurityDetailsView
            Dim Employee As Entities.Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            Return New Views.Payroll.EmployeeProfile.SocialSecurityDetails() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, _
                                                                  .EmployeeShortName = Employee.EmployeeShortName, .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate, _
                                                                  .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, _
                                                                  .EmployeeFullName = Employee.EmployeeFullName, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate, _
                                                                  .SocialSecurityNumber = Employee.SSNumber, _
                                                                  .SocialSecurityMember = Employee.SSMember, _
                                                                  .SocialSecurityEnrollmentDate = Employee.SSEnrollmentDate, _
                                                                  .ReturnSocialSecurity = Employee.SSReturn, _
                                                                  .SocialSecuritySalary = Employee.SSSalary, _
                                                                  .SocialSecurityEmployeeShare = Employee.SSEmployeeShare, _
                                                                  .SocialSecurityEmployerShare = Employee.SSEmployerShare}

        End Function

        ''' <summary>
        ''' Collects everything the calculating overload needs for the current payroll month (the
        ''' employee, that month's monthly payroll record, and the social security, payroll, service
        ''' charge and bonus salary setups) and returns its result unchanged.
        ''' </summary>
        Public Function GetEmployeeCalculatedSocialSecuritySalary(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SocialSecurityMember As Boolean) As Decimal Implements Raldano.Bayan.Interfaces.PR.IPR.GetEmployeeCalculatedSocialSecuritySalary
            Dim Employee As Entities.Employee = GetHR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            Dim EmployeeMonthlyPayroll As MonthlyPayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, CurrentPayrollMonth.PayMonth, EmployeeNumber)
            Dim SocialSecuritySetup As SocialSecuritySetup = GetST.GetSocialSecuritySetup(ClusterCode, PropertyCode)
            Dim PayrollSetup As Entities.PayrollSetup = GetST.GetPayrollSetup(ClusterCode, PropertyCode)
            Dim ServiceChargeSetup As Entities.ServiceChargeSetup = GetST.GetServiceChargeSetup(ClusterCode, PropertyCode)
            Dim BonusSalarySetup As Entities.BonusSalarySetup = GetST.GetBonusSalarySetup(ClusterCode, PropertyCode)
            ' SocialSecurityMember comes from the caller, not from Employee.SSMember, so the
            ' salary can be calculated for a membership value that has not been saved yet.
            Dim EmployeeCalculatedSocialSecuritySalary As Decimal = GetEmployeeCalculatedSocialSecuritySalary(Employee, CurrentPayrollMonth, EmployeeMonthlyPayroll, SocialSecuritySetup, PayrollSetup, ServiceChargeSetup, BonusSalarySetup, SocialSecurityMember)

            Return EmployeeCalculatedSocialSecuritySalary
        End Function

        ''' <summary>
        ''' Calculates the employee and employer shares for a given social security salary in the
        ''' current payroll month, returning them through the ByRef EmployeeShare and EmployerShare
        ''' parameters.
        ''' </summary>
        Public Sub GetEmployeeCalculatedSocialSecurityShares(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SocialSecuritySalary As Decimal, ByVal SocialSecurityMember As Boolean, ByRef EmployeeShare As Decimal, ByRef EmployerShare As Decimal) Implements Raldano.Bayan.Interfaces.PR.IPR.GetEmployeeCalculatedSocialSecurityShares
            Dim Employee As Entities.Employee = GetHR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            ' Local list that receives the share detail rows from the overload; it is discarded
            ' when this method returns, so callers get only the two totals.
            Dim PayrollMonthSSShareDetailList As New List(Of MonthlyPayrollSSShareDetail)
            Dim SocialSecuritySetup As SocialSecuritySetup = GetST.GetSocialSecuritySetup(ClusterCode, PropertyCode)

            ' The caller's ByRef share variables are passed straight through, so whatever the
            ' overload writes to them reaches the caller; the pay month is passed both inside
            ' CurrentPayrollMonth and separately.
            GetEmployeeCalculatedSocialSecurityShares(Employee, CurrentPayrollMonth, CurrentPayrollMonth.PayMonth, SocialSecuritySalary, EmployeeShare, EmployerShare, PayrollMonthSSShareDetailList, SocialSecuritySetup, SocialSecurityMember)

        End Sub
    End Class
End Namespace
