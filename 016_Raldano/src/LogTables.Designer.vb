Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class LogTables

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Bayan.Resources.LogTables", GetType(LogTables).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property AdminUnitLevels() As String
            Get
                Return ResourceManager.GetString("AdminUnitLevels", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AdminUnits() As String
            Get
                Return ResourceManager.GetString("AdminUnits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AgeGroups() As String
            Get
                Return ResourceManager.GetString("AgeGroups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Allowances() As String
            Get
                Return ResourceManager.GetString("Allowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceVacationTypes() As String
            Get
                Return ResourceManager.GetString("AllowanceVacationTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceSetup() As String
            Get
                Return ResourceManager.GetString("AttendanceSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankBranches() As String
            Get
                Return ResourceManager.GetString("BankBranches", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Banks() As String
            Get
                Return ResourceManager.GetString("Banks", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOAccounts() As String
            Get
                Return ResourceManager.GetString("BOAccounts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOAllowanceMappings() As String
            Get
                Return ResourceManager.GetString("BOAllowanceMappings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BoardMembers() As String
            Get
                Return ResourceManager.GetString("BoardMembers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BODeductionMappings() As String
            Get
                Return ResourceManager.GetString("BODeductionMappings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BODueSalaryMappings() As String
            Get
                Return ResourceManager.GetString("BODueSalaryMappings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOIndemnityMappings() As String
            Get
                Return ResourceManager.GetString("BOIndemnityMappings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BonusSalaryRules() As String
            Get
                Return ResourceManager.GetString("BonusSalaryRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BonusSalarySetup() As String
            Get
                Return ResourceManager.GetString("BonusSalarySetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOSetup() As String
            Get
                Return ResourceManager.GetString("BOSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOStatisticMappings() As String
            Get
                Return ResourceManager.GetString("BOStatisticMappings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOTCodeSetup() As String
            Get
                Return ResourceManager.GetString("BOTCodeSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOTicketMappings() As String
            Get
                Return ResourceManager.GetString("BOTicketMappings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOVacationTypeMappings() As String
            Get
                Return ResourceManager.GetString("BOVacationTypeMappings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOVoucherTypeSetup() As String
            Get
                Return ResourceManager.GetString("BOVoucherTypeSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Budgets() As String
            Get
                Return ResourceManager.GetString("Budgets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CareerTerminations() As String
            Get
                Return ResourceManager.GetString("CareerTerminations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClusterPreferences() As String
            Get
                Return ResourceManager.GetString("ClusterPreferences", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Clusters() As String
            Get
                Return ResourceManager.GetString("Clusters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Companies() As String
            Get
                Return ResourceManager.GetString("Companies", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractTypes() As String
            Get
                Return ResourceManager.GetString("ContractTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CountryInterfaceCodes() As String
            Get
                Return ResourceManager.GetString("CountryInterfaceCodes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustodyItems() As String
            Get
                Return ResourceManager.GetString("CustodyItems", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DBSchemas() As String
            Get
                Return ResourceManager.GetString("DBSchemas", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deductions() As String
            Get
                Return ResourceManager.GetString("Deductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Degrees() As String
            Get
                Return ResourceManager.GetString("Degrees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscrepancyRules() As String
            Get
                Return ResourceManager.GetString("DiscrepancyRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeAdminUnits() As String
            Get
                Return ResourceManager.GetString("EmployeeAdminUnits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeAllowances() As String
            Get
                Return ResourceManager.GetString("EmployeeAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeBanks() As String
            Get
                Return ResourceManager.GetString("EmployeeBanks", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeCheckList() As String
            Get
                Return ResourceManager.GetString("EmployeeCheckList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeCustody() As String
            Get
                Return ResourceManager.GetString("EmployeeCustody", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeDeductions() As String
            Get
                Return ResourceManager.GetString("EmployeeDeductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeDegrees() As String
            Get
                Return ResourceManager.GetString("EmployeeDegrees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeDependantOfficialDocumentAttachments() As String
            Get
                Return ResourceManager.GetString("EmployeeDependantOfficialDocumentAttachments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeDependantOfficialDocuments() As String
            Get
                Return ResourceManager.GetString("EmployeeDependantOfficialDocuments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeDependants() As String
            Get
                Return ResourceManager.GetString("EmployeeDependants", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeEmployeeTypes() As String
            Get
                Return ResourceManager.GetString("EmployeeEmployeeTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeIncomeTaxSpecialExemptions() As String
            Get
                Return ResourceManager.GetString("EmployeeIncomeTaxSpecialExemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeLanguages() As String
            Get
                Return ResourceManager.GetString("EmployeeLanguages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovementAllowances() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovementBonusEligibilities() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementBonusEligibilities", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovementContractMaritalStates() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementContractMaritalStates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovementDependantTicketEntitlements() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementDependantTicketEntitlements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovementDetails() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovementEmployeeTypes() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementEmployeeTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovementGrades() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementGrades", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovementIncreases() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementIncreases", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovementOccupations() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementOccupations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovementOvertimeEligibilities() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementOvertimeEligibilities", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovements() As String
            Get
                Return ResourceManager.GetString("EmployeeMovements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovementServiceCharges() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementServiceCharges", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovementTicketEntitlements() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementTicketEntitlements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovementUnits() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementUnits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeNationalities() As String
            Get
                Return ResourceManager.GetString("EmployeeNationalities", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeOfficialDocumentAttachments() As String
            Get
                Return ResourceManager.GetString("EmployeeOfficialDocumentAttachments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeOfficialDocuments() As String
            Get
                Return ResourceManager.GetString("EmployeeOfficialDocuments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeePrepayments() As String
            Get
                Return ResourceManager.GetString("EmployeePrepayments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeePrevJobs() As String
            Get
                Return ResourceManager.GetString("EmployeePrevJobs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeProperties() As String
            Get
                Return ResourceManager.GetString("EmployeeProperties", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeRecognitions() As String
            Get
                Return ResourceManager.GetString("EmployeeRecognitions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeRoles() As String
            Get
                Return ResourceManager.GetString("EmployeeRoles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Employees() As String
            Get
                Return ResourceManager.GetString("Employees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeSuspensions() As String
            Get
                Return ResourceManager.GetString("EmployeeSuspensions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeTickets() As String
            Get
                Return ResourceManager.GetString("EmployeeTickets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeTypes() As String
            Get
                Return ResourceManager.GetString("EmployeeTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeVacationEntitlements() As String
            Get
                Return ResourceManager.GetString("EmployeeVacationEntitlements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeVacations() As String
            Get
                Return ResourceManager.GetString("EmployeeVacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeWarnings() As String
            Get
                Return ResourceManager.GetString("EmployeeWarnings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmploymentCheckList() As String
            Get
                Return ResourceManager.GetString("EmploymentCheckList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EventRuleNotifications() As String
            Get
                Return ResourceManager.GetString("EventRuleNotifications", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EventRules() As String
            Get
                Return ResourceManager.GetString("EventRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EventTypes() As String
            Get
                Return ResourceManager.GetString("EventTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExternalInterfaceDetails() As String
            Get
                Return ResourceManager.GetString("ExternalInterfaceDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExternalInterfaces() As String
            Get
                Return ResourceManager.GetString("ExternalInterfaces", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtraHoursRules() As String
            Get
                Return ResourceManager.GetString("ExtraHoursRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FundEmployeeTypes() As String
            Get
                Return ResourceManager.GetString("FundEmployeeTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FundExclusions() As String
            Get
                Return ResourceManager.GetString("FundExclusions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Funds() As String
            Get
                Return ResourceManager.GetString("Funds", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeLevels() As String
            Get
                Return ResourceManager.GetString("GradeLevels", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Grades() As String
            Get
                Return ResourceManager.GetString("Grades", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HealthStates() As String
            Get
                Return ResourceManager.GetString("HealthStates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HirePoints() As String
            Get
                Return ResourceManager.GetString("HirePoints", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HireSources() As String
            Get
                Return ResourceManager.GetString("HireSources", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HRSetup() As String
            Get
                Return ResourceManager.GetString("HRSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxExemptionEmployeeTypes() As String
            Get
                Return ResourceManager.GetString("IncomeTaxExemptionEmployeeTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxExemptionTypes() As String
            Get
                Return ResourceManager.GetString("IncomeTaxExemptionTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxFamilyExemptions() As String
            Get
                Return ResourceManager.GetString("IncomeTaxFamilyExemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxPersonalExemptions() As String
            Get
                Return ResourceManager.GetString("IncomeTaxPersonalExemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxSalaryExemptions() As String
            Get
                Return ResourceManager.GetString("IncomeTaxSalaryExemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxSetup() As String
            Get
                Return ResourceManager.GetString("IncomeTaxSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxSlices() As String
            Get
                Return ResourceManager.GetString("IncomeTaxSlices", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxSpecialExemptions() As String
            Get
                Return ResourceManager.GetString("IncomeTaxSpecialExemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndemnityRules() As String
            Get
                Return ResourceManager.GetString("IndemnityRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndemnitySetup() As String
            Get
                Return ResourceManager.GetString("IndemnitySetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InputMasks() As String
            Get
                Return ResourceManager.GetString("InputMasks", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Languages() As String
            Get
                Return ResourceManager.GetString("Languages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanInstallments() As String
            Get
                Return ResourceManager.GetString("LoanInstallments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanPayments() As String
            Get
                Return ResourceManager.GetString("LoanPayments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Loans() As String
            Get
                Return ResourceManager.GetString("Loans", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanTypes() As String
            Get
                Return ResourceManager.GetString("LoanTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MainSetup() As String
            Get
                Return ResourceManager.GetString("MainSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MealSetup() As String
            Get
                Return ResourceManager.GetString("MealSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MedicalInsuranceSetup() As String
            Get
                Return ResourceManager.GetString("MedicalInsuranceSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MIClassAges() As String
            Get
                Return ResourceManager.GetString("MIClassAges", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MIClassDependants() As String
            Get
                Return ResourceManager.GetString("MIClassDependants", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MIClasses() As String
            Get
                Return ResourceManager.GetString("MIClasses", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MIClassExceptions() As String
            Get
                Return ResourceManager.GetString("MIClassExceptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyExchangeRates() As String
            Get
                Return ResourceManager.GetString("MonthlyExchangeRates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyLatencies() As String
            Get
                Return ResourceManager.GetString("MonthlyLatencies", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyLeaves() As String
            Get
                Return ResourceManager.GetString("MonthlyLeaves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPayroll() As String
            Get
                Return ResourceManager.GetString("MonthlyPayroll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPayrollAccrualPayments() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollAccrualPayments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPayrollAdvances() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollAdvances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPayrollAllowances() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPayrollCasualSheet() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollCasualSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPayrollCityLedger() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollCityLedger", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPayrollDeductions() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollDeductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPayrollLaborSheet() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollLaborSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MovementReasons() As String
            Get
                Return ResourceManager.GetString("MovementReasons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MovementTypes() As String
            Get
                Return ResourceManager.GetString("MovementTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OccupationGrades() As String
            Get
                Return ResourceManager.GetString("OccupationGrades", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Occupations() As String
            Get
                Return ResourceManager.GetString("Occupations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OfficialDocumentTypes() As String
            Get
                Return ResourceManager.GetString("OfficialDocumentTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Overtime() As String
            Get
                Return ResourceManager.GetString("Overtime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OvertimeSetup() As String
            Get
                Return ResourceManager.GetString("OvertimeSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OvertimeTypes() As String
            Get
                Return ResourceManager.GetString("OvertimeTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PasswordPolicySetup() As String
            Get
                Return ResourceManager.GetString("PasswordPolicySetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollMonths() As String
            Get
                Return ResourceManager.GetString("PayrollMonths", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollSetup() As String
            Get
                Return ResourceManager.GetString("PayrollSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PermissionGroups() As String
            Get
                Return ResourceManager.GetString("PermissionGroups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Properties() As String
            Get
                Return ResourceManager.GetString("Properties", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyAllowanceExclusions() As String
            Get
                Return ResourceManager.GetString("PropertyAllowanceExclusions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyAllowances() As String
            Get
                Return ResourceManager.GetString("PropertyAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyCurrencies() As String
            Get
                Return ResourceManager.GetString("PropertyCurrencies", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyDeductions() As String
            Get
                Return ResourceManager.GetString("PropertyDeductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyPreferences() As String
            Get
                Return ResourceManager.GetString("PropertyPreferences", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertySignificantAllowances() As String
            Get
                Return ResourceManager.GetString("PropertySignificantAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertySignificantDeductions() As String
            Get
                Return ResourceManager.GetString("PropertySignificantDeductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyWeekendDays() As String
            Get
                Return ResourceManager.GetString("PropertyWeekendDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PublicHolidays() As String
            Get
                Return ResourceManager.GetString("PublicHolidays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecognitionReasons() As String
            Get
                Return ResourceManager.GetString("RecognitionReasons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Religions() As String
            Get
                Return ResourceManager.GetString("Religions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Roles() As String
            Get
                Return ResourceManager.GetString("Roles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Salutations() As String
            Get
                Return ResourceManager.GetString("Salutations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SchoolTypes() As String
            Get
                Return ResourceManager.GetString("SchoolTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ScouterLeaveTypes() As String
            Get
                Return ResourceManager.GetString("ScouterLeaveTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ScouterSetup() As String
            Get
                Return ResourceManager.GetString("ScouterSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SCPointRules() As String
            Get
                Return ResourceManager.GetString("SCPointRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ServiceChargeSetup() As String
            Get
                Return ResourceManager.GetString("ServiceChargeSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityExemptions() As String
            Get
                Return ResourceManager.GetString("SocialSecurityExemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecuritySetup() As String
            Get
                Return ResourceManager.GetString("SocialSecuritySetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Sponsers() As String
            Get
                Return ResourceManager.GetString("Sponsers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSShareRules() As String
            Get
                Return ResourceManager.GetString("SSShareRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSShareTypes() As String
            Get
                Return ResourceManager.GetString("SSShareTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCollectionAdminUnits() As String
            Get
                Return ResourceManager.GetString("SystemCollectionAdminUnits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCollectionAllowances() As String
            Get
                Return ResourceManager.GetString("SystemCollectionAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCollectionDeductions() As String
            Get
                Return ResourceManager.GetString("SystemCollectionDeductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCollectionEmployees() As String
            Get
                Return ResourceManager.GetString("SystemCollectionEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCollectionEmployeeTypes() As String
            Get
                Return ResourceManager.GetString("SystemCollectionEmployeeTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCollectionGrades() As String
            Get
                Return ResourceManager.GetString("SystemCollectionGrades", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCollectionOccupations() As String
            Get
                Return ResourceManager.GetString("SystemCollectionOccupations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCollectionRoles() As String
            Get
                Return ResourceManager.GetString("SystemCollectionRoles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCollections() As String
            Get
                Return ResourceManager.GetString("SystemCollections", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCollectionVacationTypes() As String
            Get
                Return ResourceManager.GetString("SystemCollectionVacationTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCollectionWFRequestActors() As String
            Get
                Return ResourceManager.GetString("SystemCollectionWFRequestActors", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCollectionWFRequestIndirectActors() As String
            Get
                Return ResourceManager.GetString("SystemCollectionWFRequestIndirectActors", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemLexicon() As String
            Get
                Return ResourceManager.GetString("SystemLexicon", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationReasons() As String
            Get
                Return ResourceManager.GetString("TerminationReasons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketClasses() As String
            Get
                Return ResourceManager.GetString("TicketClasses", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketCosts() As String
            Get
                Return ResourceManager.GetString("TicketCosts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketSectors() As String
            Get
                Return ResourceManager.GetString("TicketSectors", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketSetup() As String
            Get
                Return ResourceManager.GetString("TicketSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKDailySheet() As String
            Get
                Return ResourceManager.GetString("TKDailySheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKDeviceEmployees() As String
            Get
                Return ResourceManager.GetString("TKDeviceEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKDeviceLeaveKeys() As String
            Get
                Return ResourceManager.GetString("TKDeviceLeaveKeys", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKDevices() As String
            Get
                Return ResourceManager.GetString("TKDevices", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKInterfaceDetails() As String
            Get
                Return ResourceManager.GetString("TKInterfaceDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKInterfaceLeaves() As String
            Get
                Return ResourceManager.GetString("TKInterfaceLeaves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKInterfaces() As String
            Get
                Return ResourceManager.GetString("TKInterfaces", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKLocationAutoPostTimes() As String
            Get
                Return ResourceManager.GetString("TKLocationAutoPostTimes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKLocationProperties() As String
            Get
                Return ResourceManager.GetString("TKLocationProperties", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKLocations() As String
            Get
                Return ResourceManager.GetString("TKLocations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKPostings() As String
            Get
                Return ResourceManager.GetString("TKPostings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKRecords() As String
            Get
                Return ResourceManager.GetString("TKRecords", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKShiftBreaks() As String
            Get
                Return ResourceManager.GetString("TKShiftBreaks", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKShifts() As String
            Get
                Return ResourceManager.GetString("TKShifts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitOccupations() As String
            Get
                Return ResourceManager.GetString("UnitOccupations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationEntitlements() As String
            Get
                Return ResourceManager.GetString("VacationEntitlements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationEntitlementsExtra() As String
            Get
                Return ResourceManager.GetString("VacationEntitlementsExtra", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationRules() As String
            Get
                Return ResourceManager.GetString("VacationRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationTypes() As String
            Get
                Return ResourceManager.GetString("VacationTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningReasons() As String
            Get
                Return ResourceManager.GetString("WarningReasons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningTypes() As String
            Get
                Return ResourceManager.GetString("WarningTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFEmailRules() As String
            Get
                Return ResourceManager.GetString("WFEmailRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFEmailTemplateRules() As String
            Get
                Return ResourceManager.GetString("WFEmailTemplateRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFNotificationRules() As String
            Get
                Return ResourceManager.GetString("WFNotificationRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFRequesterRules() As String
            Get
                Return ResourceManager.GetString("WFRequesterRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFRequestTypeRules() As String
            Get
                Return ResourceManager.GetString("WFRequestTypeRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFRequestTypeRuleSignatures() As String
            Get
                Return ResourceManager.GetString("WFRequestTypeRuleSignatures", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFRequestTypes() As String
            Get
                Return ResourceManager.GetString("WFRequestTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFRequestTypeSetup() As String
            Get
                Return ResourceManager.GetString("WFRequestTypeSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFSetup() As String
            Get
                Return ResourceManager.GetString("WFSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkPermits() As String
            Get
                Return ResourceManager.GetString("WorkPermits", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
