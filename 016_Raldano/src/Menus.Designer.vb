Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class Menus

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Daltedex.Resources.Menus", GetType(Menus).Assembly)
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

        Friend Shared ReadOnly Property AbsenteesInaPeriod() As String
            Get
                Return ResourceManager.GetString("AbsenteesInaPeriod", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AbsenteesInaPeriodReport() As String
            Get
                Return ResourceManager.GetString("AbsenteesInaPeriodReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Actions() As String
            Get
                Return ResourceManager.GetString("Actions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ActorsSetup() As String
            Get
                Return ResourceManager.GetString("ActorsSetup", resourceCulture)
            End Get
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

        Friend Shared ReadOnly Property AgeGroup() As String
            Get
                Return ResourceManager.GetString("AgeGroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceParameters() As String
            Get
                Return ResourceManager.GetString("AllowanceParameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Allowances() As String
            Get
                Return ResourceManager.GetString("Allowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowancesAndDeductionsByMonthReport() As String
            Get
                Return ResourceManager.GetString("AllowancesAndDeductionsByMonthReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowancesSetup() As String
            Get
                Return ResourceManager.GetString("AllowancesSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowancesSheet() As String
            Get
                Return ResourceManager.GetString("AllowancesSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowancesSheets() As String
            Get
                Return ResourceManager.GetString("AllowancesSheets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AnnualBudget() As String
            Get
                Return ResourceManager.GetString("AnnualBudget", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AnnualBudgetDiscrepanciesReport() As String
            Get
                Return ResourceManager.GetString("AnnualBudgetDiscrepanciesReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AppraisalSetup() As String
            Get
                Return ResourceManager.GetString("AppraisalSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AR1Report() As String
            Get
                Return ResourceManager.GetString("AR1Report", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AR2Report() As String
            Get
                Return ResourceManager.GetString("AR2Report", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AR3Report() As String
            Get
                Return ResourceManager.GetString("AR3Report", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Attendance() As String
            Get
                Return ResourceManager.GetString("Attendance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceCards() As String
            Get
                Return ResourceManager.GetString("AttendanceCards", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceCardsReport() As String
            Get
                Return ResourceManager.GetString("AttendanceCardsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceErrorLogReport() As String
            Get
                Return ResourceManager.GetString("AttendanceErrorLogReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceInDay() As String
            Get
                Return ResourceManager.GetString("AttendanceInDay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceInDayReport() As String
            Get
                Return ResourceManager.GetString("AttendanceInDayReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceParameters() As String
            Get
                Return ResourceManager.GetString("AttendanceParameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceRecords() As String
            Get
                Return ResourceManager.GetString("AttendanceRecords", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceReports() As String
            Get
                Return ResourceManager.GetString("AttendanceReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceSetup() As String
            Get
                Return ResourceManager.GetString("AttendanceSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendenceSheets() As String
            Get
                Return ResourceManager.GetString("AttendenceSheets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AuditLogTables() As String
            Get
                Return ResourceManager.GetString("AuditLogTables", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AuthorizedEmployees() As String
            Get
                Return ResourceManager.GetString("AuthorizedEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BackOffice() As String
            Get
                Return ResourceManager.GetString("BackOffice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BackOfficeAccounts() As String
            Get
                Return ResourceManager.GetString("BackOfficeAccounts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BackOfficeMain() As String
            Get
                Return ResourceManager.GetString("BackOfficeMain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BackOfficeMapping() As String
            Get
                Return ResourceManager.GetString("BackOfficeMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BanksExport() As String
            Get
                Return ResourceManager.GetString("BanksExport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BanksPayrollListReport() As String
            Get
                Return ResourceManager.GetString("BanksPayrollListReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BanksSetup() As String
            Get
                Return ResourceManager.GetString("BanksSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BasicSalaryVarianceReport() As String
            Get
                Return ResourceManager.GetString("BasicSalaryVarianceReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BenefitsSetup() As String
            Get
                Return ResourceManager.GetString("BenefitsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOAllowanceMapping() As String
            Get
                Return ResourceManager.GetString("BOAllowanceMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BoardMembers() As String
            Get
                Return ResourceManager.GetString("BoardMembers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BODeductionMapping() As String
            Get
                Return ResourceManager.GetString("BODeductionMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BODueSalaryMapping() As String
            Get
                Return ResourceManager.GetString("BODueSalaryMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOIndemnityMapping() As String
            Get
                Return ResourceManager.GetString("BOIndemnityMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BonusSalaryRulesUC() As String
            Get
                Return ResourceManager.GetString("BonusSalaryRulesUC", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BonusSalarySetup() As String
            Get
                Return ResourceManager.GetString("BonusSalarySetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOStatisticMapping() As String
            Get
                Return ResourceManager.GetString("BOStatisticMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOTicketMapping() As String
            Get
                Return ResourceManager.GetString("BOTicketMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOVacationTypeMapping() As String
            Get
                Return ResourceManager.GetString("BOVacationTypeMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Budget() As String
            Get
                Return ResourceManager.GetString("Budget", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BudgetReports() As String
            Get
                Return ResourceManager.GetString("BudgetReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CacheEmployeePhotos() As String
            Get
                Return ResourceManager.GetString("CacheEmployeePhotos", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CashBankListReport() As String
            Get
                Return ResourceManager.GetString("CashBankListReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CashPayrollListReport() As String
            Get
                Return ResourceManager.GetString("CashPayrollListReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChangeEmployeeNumber() As String
            Get
                Return ResourceManager.GetString("ChangeEmployeeNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChangeEmployeeType() As String
            Get
                Return ResourceManager.GetString("ChangeEmployeeType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChangeOfStatusRequest() As String
            Get
                Return ResourceManager.GetString("ChangeOfStatusRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChangePersonalInformationsRequest() As String
            Get
                Return ResourceManager.GetString("ChangePersonalInformationsRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CityLedgerSheet() As String
            Get
                Return ResourceManager.GetString("CityLedgerSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Classes() As String
            Get
                Return ResourceManager.GetString("Classes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Cluster() As String
            Get
                Return ResourceManager.GetString("Cluster", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClusterPreferences() As String
            Get
                Return ResourceManager.GetString("ClusterPreferences", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClusterPreferencesMain() As String
            Get
                Return ResourceManager.GetString("ClusterPreferencesMain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClusterSetupHome() As String
            Get
                Return ResourceManager.GetString("ClusterSetupHome", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConsolidationReports() As String
            Get
                Return ResourceManager.GetString("ConsolidationReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractTypes() As String
            Get
                Return ResourceManager.GetString("ContractTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CostItems() As String
            Get
                Return ResourceManager.GetString("CostItems", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CourseBudgets() As String
            Get
                Return ResourceManager.GetString("CourseBudgets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CourseEvaluations() As String
            Get
                Return ResourceManager.GetString("CourseEvaluations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Courses() As String
            Get
                Return ResourceManager.GetString("Courses", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CourseSchedule() As String
            Get
                Return ResourceManager.GetString("CourseSchedule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CoursesStates() As String
            Get
                Return ResourceManager.GetString("CoursesStates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CourseStatus() As String
            Get
                Return ResourceManager.GetString("CourseStatus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CreditVacationsSheet() As String
            Get
                Return ResourceManager.GetString("CreditVacationsSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Custody() As String
            Get
                Return ResourceManager.GetString("Custody", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustodyItemsSetup() As String
            Get
                Return ResourceManager.GetString("CustodyItemsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomReportComputedFields() As String
            Get
                Return ResourceManager.GetString("CustomReportComputedFields", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomReports() As String
            Get
                Return ResourceManager.GetString("CustomReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomReportsSetup() As String
            Get
                Return ResourceManager.GetString("CustomReportsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomRequestReport() As String
            Get
                Return ResourceManager.GetString("CustomRequestReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DailyReport() As String
            Get
                Return ResourceManager.GetString("DailyReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DailySubtractiveHoursReport() As String
            Get
                Return ResourceManager.GetString("DailySubtractiveHoursReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionEmployerSharesReport() As String
            Get
                Return ResourceManager.GetString("DeductionEmployerSharesReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionParameters() As String
            Get
                Return ResourceManager.GetString("DeductionParameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deductions() As String
            Get
                Return ResourceManager.GetString("Deductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionsSetup() As String
            Get
                Return ResourceManager.GetString("DeductionsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionsSheet() As String
            Get
                Return ResourceManager.GetString("DeductionsSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionsSheets() As String
            Get
                Return ResourceManager.GetString("DeductionsSheets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Degrees() As String
            Get
                Return ResourceManager.GetString("Degrees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Dependants() As String
            Get
                Return ResourceManager.GetString("Dependants", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantsByAgeReport() As String
            Get
                Return ResourceManager.GetString("DependantsByAgeReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DescipliarySetup() As String
            Get
                Return ResourceManager.GetString("DescipliarySetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Discoutersetup() As String
            Get
                Return ResourceManager.GetString("Discoutersetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Discrepancies() As String
            Get
                Return ResourceManager.GetString("Discrepancies", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscrepanciesReports() As String
            Get
                Return ResourceManager.GetString("DiscrepanciesReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscrepancyByMonthReport() As String
            Get
                Return ResourceManager.GetString("DiscrepancyByMonthReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscrepancyRules() As String
            Get
                Return ResourceManager.GetString("DiscrepancyRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DomainsSetup() As String
            Get
                Return ResourceManager.GetString("DomainsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeBadgesReport() As String
            Get
                Return ResourceManager.GetString("EmployeeBadgesReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeCertificateReprot() As String
            Get
                Return ResourceManager.GetString("EmployeeCertificateReprot", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeChangeOfStatus() As String
            Get
                Return ResourceManager.GetString("EmployeeChangeOfStatus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeChangeOfStatusReport() As String
            Get
                Return ResourceManager.GetString("EmployeeChangeOfStatusReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeCredentials() As String
            Get
                Return ResourceManager.GetString("EmployeeCredentials", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeEducationsReport() As String
            Get
                Return ResourceManager.GetString("EmployeeEducationsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeFreeSelectionReport() As String
            Get
                Return ResourceManager.GetString("EmployeeFreeSelectionReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeLoans() As String
            Get
                Return ResourceManager.GetString("EmployeeLoans", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeLogReport() As String
            Get
                Return ResourceManager.GetString("EmployeeLogReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovement() As String
            Get
                Return ResourceManager.GetString("EmployeeMovement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeMovements() As String
            Get
                Return ResourceManager.GetString("EmployeeMovements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeePermissions() As String
            Get
                Return ResourceManager.GetString("EmployeePermissions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeePrepayments() As String
            Get
                Return ResourceManager.GetString("EmployeePrepayments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeePrevJobsReport() As String
            Get
                Return ResourceManager.GetString("EmployeePrevJobsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeProfileDetails() As String
            Get
                Return ResourceManager.GetString("EmployeeProfileDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeProfileReport() As String
            Get
                Return ResourceManager.GetString("EmployeeProfileReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeProfiles() As String
            Get
                Return ResourceManager.GetString("EmployeeProfiles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeRecognitions() As String
            Get
                Return ResourceManager.GetString("EmployeeRecognitions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeReports() As String
            Get
                Return ResourceManager.GetString("EmployeeReports", resourceCulture)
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

        Friend Shared ReadOnly Property EmployeesBornInAMonthReport() As String
            Get
                Return ResourceManager.GetString("EmployeesBornInAMonthReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeesByAgeReport() As String
            Get
                Return ResourceManager.GetString("EmployeesByAgeReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeesCredential() As String
            Get
                Return ResourceManager.GetString("EmployeesCredential", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeesCredentials() As String
            Get
                Return ResourceManager.GetString("EmployeesCredentials", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeesCustodyReport() As String
            Get
                Return ResourceManager.GetString("EmployeesCustodyReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeesEligibleForAllowanceReport() As String
            Get
                Return ResourceManager.GetString("EmployeesEligibleForAllowanceReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeServiceYearsReport() As String
            Get
                Return ResourceManager.GetString("EmployeeServiceYearsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeSetup() As String
            Get
                Return ResourceManager.GetString("EmployeeSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeesLastIncreaseReport() As String
            Get
                Return ResourceManager.GetString("EmployeesLastIncreaseReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeesReports() As String
            Get
                Return ResourceManager.GetString("EmployeesReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeesSubjectToADeductionReport() As String
            Get
                Return ResourceManager.GetString("EmployeesSubjectToADeductionReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeSuspensions() As String
            Get
                Return ResourceManager.GetString("EmployeeSuspensions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeesWithNoSSDeductionReport() As String
            Get
                Return ResourceManager.GetString("EmployeesWithNoSSDeductionReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeesWithoutAttendanceReport() As String
            Get
                Return ResourceManager.GetString("EmployeesWithoutAttendanceReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeTickets() As String
            Get
                Return ResourceManager.GetString("EmployeeTickets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeTransactionsReport() As String
            Get
                Return ResourceManager.GetString("EmployeeTransactionsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeTypes() As String
            Get
                Return ResourceManager.GetString("EmployeeTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeVacationDetailsReport() As String
            Get
                Return ResourceManager.GetString("EmployeeVacationDetailsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeVacationEntitlementsReport() As String
            Get
                Return ResourceManager.GetString("EmployeeVacationEntitlementsReport", resourceCulture)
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

        Friend Shared ReadOnly Property EmploymentInformation() As String
            Get
                Return ResourceManager.GetString("EmploymentInformation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EOMAccruedVacationBalancesReport() As String
            Get
                Return ResourceManager.GetString("EOMAccruedVacationBalancesReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EOMTicketsCostReport() As String
            Get
                Return ResourceManager.GetString("EOMTicketsCostReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EOMVacationsCostReport() As String
            Get
                Return ResourceManager.GetString("EOMVacationsCostReport", resourceCulture)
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

        Friend Shared ReadOnly Property ExemptedAllowances() As String
            Get
                Return ResourceManager.GetString("ExemptedAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Exemptions() As String
            Get
                Return ResourceManager.GetString("Exemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExternalInterfaceDetails() As String
            Get
                Return ResourceManager.GetString("ExternalInterfaceDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Externalinterfaces() As String
            Get
                Return ResourceManager.GetString("Externalinterfaces", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtraRules() As String
            Get
                Return ResourceManager.GetString("ExtraRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ForApprovalRequests() As String
            Get
                Return ResourceManager.GetString("ForApprovalRequests", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FTEReportbyEmployeeTypeReport() As String
            Get
                Return ResourceManager.GetString("FTEReportbyEmployeeTypeReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FTEReportByGradeReport() As String
            Get
                Return ResourceManager.GetString("FTEReportByGradeReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FTEReportbyHourReport() As String
            Get
                Return ResourceManager.GetString("FTEReportbyHourReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FundsSetup() As String
            Get
                Return ResourceManager.GetString("FundsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property General() As String
            Get
                Return ResourceManager.GetString("General", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GovernmentLicenceReport() As String
            Get
                Return ResourceManager.GetString("GovernmentLicenceReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Grades() As String
            Get
                Return ResourceManager.GetString("Grades", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HeadCountByAverageIncomeReport() As String
            Get
                Return ResourceManager.GetString("HeadCountByAverageIncomeReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HeadCountByMonthReport() As String
            Get
                Return ResourceManager.GetString("HeadCountByMonthReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HeadCountByNationalityReport() As String
            Get
                Return ResourceManager.GetString("HeadCountByNationalityReport", resourceCulture)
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

        Friend Shared ReadOnly Property HiringSource() As String
            Get
                Return ResourceManager.GetString("HiringSource", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HREmployeeProfiles() As String
            Get
                Return ResourceManager.GetString("HREmployeeProfiles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HRSetup() As String
            Get
                Return ResourceManager.GetString("HRSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HumanResources() As String
            Get
                Return ResourceManager.GetString("HumanResources", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HumanResourcesHome() As String
            Get
                Return ResourceManager.GetString("HumanResourcesHome", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTax() As String
            Get
                Return ResourceManager.GetString("IncomeTax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxbyPeriodReport() As String
            Get
                Return ResourceManager.GetString("IncomeTaxbyPeriodReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxExemptions() As String
            Get
                Return ResourceManager.GetString("IncomeTaxExemptions", resourceCulture)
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

        Friend Shared ReadOnly Property IncomeTaxReports() As String
            Get
                Return ResourceManager.GetString("IncomeTaxReports", resourceCulture)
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

        Friend Shared ReadOnly Property IncomeTaxslices() As String
            Get
                Return ResourceManager.GetString("IncomeTaxslices", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxSpecialExemptions() As String
            Get
                Return ResourceManager.GetString("IncomeTaxSpecialExemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncreaseForGroupOfEmployees() As String
            Get
                Return ResourceManager.GetString("IncreaseForGroupOfEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndemnitySetup() As String
            Get
                Return ResourceManager.GetString("IndemnitySetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndirectActorsSetup() As String
            Get
                Return ResourceManager.GetString("IndirectActorsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InputMasks() As String
            Get
                Return ResourceManager.GetString("InputMasks", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Institues() As String
            Get
                Return ResourceManager.GetString("Institues", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Institutes() As String
            Get
                Return ResourceManager.GetString("Institutes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IntellegenceReport() As String
            Get
                Return ResourceManager.GetString("IntellegenceReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property JobDetails() As String
            Get
                Return ResourceManager.GetString("JobDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property JobRequisitionRequest() As String
            Get
                Return ResourceManager.GetString("JobRequisitionRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property JournalVoucherbyAccountReport() As String
            Get
                Return ResourceManager.GetString("JournalVoucherbyAccountReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property KeyHumanResourcesStatisticsReport() As String
            Get
                Return ResourceManager.GetString("KeyHumanResourcesStatisticsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LandScapeMasterPageReport() As String
            Get
                Return ResourceManager.GetString("LandScapeMasterPageReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Languages() As String
            Get
                Return ResourceManager.GetString("Languages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveDeductions() As String
            Get
                Return ResourceManager.GetString("LeaveDeductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanRequest() As String
            Get
                Return ResourceManager.GetString("LoanRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanRequestReport() As String
            Get
                Return ResourceManager.GetString("LoanRequestReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Loans() As String
            Get
                Return ResourceManager.GetString("Loans", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanStatusReport() As String
            Get
                Return ResourceManager.GetString("LoanStatusReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanTypes() As String
            Get
                Return ResourceManager.GetString("LoanTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Locations() As String
            Get
                Return ResourceManager.GetString("Locations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Main() As String
            Get
                Return ResourceManager.GetString("Main", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MainBonusSalary() As String
            Get
                Return ResourceManager.GetString("MainBonusSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MainDetails() As String
            Get
                Return ResourceManager.GetString("MainDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MainIncomTax() As String
            Get
                Return ResourceManager.GetString("MainIncomTax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MainSetup() As String
            Get
                Return ResourceManager.GetString("MainSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MainsSetup() As String
            Get
                Return ResourceManager.GetString("MainsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ManningBreakdownReport() As String
            Get
                Return ResourceManager.GetString("ManningBreakdownReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ManningReport() As String
            Get
                Return ResourceManager.GetString("ManningReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MealsSetup() As String
            Get
                Return ResourceManager.GetString("MealsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Medical() As String
            Get
                Return ResourceManager.GetString("Medical", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MedicalInsuranceMemberShipListReport() As String
            Get
                Return ResourceManager.GetString("MedicalInsuranceMemberShipListReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MedicalInsuranceSetup() As String
            Get
                Return ResourceManager.GetString("MedicalInsuranceSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuRightByGroupReport() As String
            Get
                Return ResourceManager.GetString("MenuRightByGroupReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuRightByRoleReport() As String
            Get
                Return ResourceManager.GetString("MenuRightByRoleReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuRightByUserReport() As String
            Get
                Return ResourceManager.GetString("MenuRightByUserReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MenuRightReports() As String
            Get
                Return ResourceManager.GetString("MenuRightReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MIMemberShipCertificationReport() As String
            Get
                Return ResourceManager.GetString("MIMemberShipCertificationReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MIMemberShipListByMonthReport() As String
            Get
                Return ResourceManager.GetString("MIMemberShipListByMonthReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Miscellaneous() As String
            Get
                Return ResourceManager.GetString("Miscellaneous", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MiscellaneousSetup() As String
            Get
                Return ResourceManager.GetString("MiscellaneousSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MOLReport() As String
            Get
                Return ResourceManager.GetString("MOLReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Monthly() As String
            Get
                Return ResourceManager.GetString("Monthly", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyAccrualPaymentsSheet() As String
            Get
                Return ResourceManager.GetString("MonthlyAccrualPaymentsSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyAccruedVacationsReport() As String
            Get
                Return ResourceManager.GetString("MonthlyAccruedVacationsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyAllowancesBySectionReport() As String
            Get
                Return ResourceManager.GetString("MonthlyAllowancesBySectionReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyAllowancesReport() As String
            Get
                Return ResourceManager.GetString("MonthlyAllowancesReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyAttendanceSummaryReport() As String
            Get
                Return ResourceManager.GetString("MonthlyAttendanceSummaryReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyCasualSheet() As String
            Get
                Return ResourceManager.GetString("MonthlyCasualSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyCityLedgerReport() As String
            Get
                Return ResourceManager.GetString("MonthlyCityLedgerReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyClosure() As String
            Get
                Return ResourceManager.GetString("MonthlyClosure", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyDeductionsBySectionReport() As String
            Get
                Return ResourceManager.GetString("MonthlyDeductionsBySectionReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyDeductionsReport() As String
            Get
                Return ResourceManager.GetString("MonthlyDeductionsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyEmployeeLogReport() As String
            Get
                Return ResourceManager.GetString("MonthlyEmployeeLogReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyEmployerSharesReport() As String
            Get
                Return ResourceManager.GetString("MonthlyEmployerSharesReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyExceptionReport() As String
            Get
                Return ResourceManager.GetString("MonthlyExceptionReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyIncomeTaxCalculationReport() As String
            Get
                Return ResourceManager.GetString("MonthlyIncomeTaxCalculationReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyIncomeTaxReport() As String
            Get
                Return ResourceManager.GetString("MonthlyIncomeTaxReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyLaborSheet() As String
            Get
                Return ResourceManager.GetString("MonthlyLaborSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyLeavesReport() As String
            Get
                Return ResourceManager.GetString("MonthlyLeavesReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyOvertimeHoursReport() As String
            Get
                Return ResourceManager.GetString("MonthlyOvertimeHoursReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPaidVacationsReport() As String
            Get
                Return ResourceManager.GetString("MonthlyPaidVacationsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPayrollListReport() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollListReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPayrollManagementReport() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollManagementReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPayrollReconciliationReport() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollReconciliationReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPayrollSheet() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPayrollSheetReport() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollSheetReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyPendingHoursReport() As String
            Get
                Return ResourceManager.GetString("MonthlyPendingHoursReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyReport() As String
            Get
                Return ResourceManager.GetString("MonthlyReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlySalaryIncreasesSheet() As String
            Get
                Return ResourceManager.GetString("MonthlySalaryIncreasesSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlySheets() As String
            Get
                Return ResourceManager.GetString("MonthlySheets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyStaffAttendanceDetailsReport() As String
            Get
                Return ResourceManager.GetString("MonthlyStaffAttendanceDetailsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyStaffAttendanceSingleCellReport() As String
            Get
                Return ResourceManager.GetString("MonthlyStaffAttendanceSingleCellReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlySubstractiveHours() As String
            Get
                Return ResourceManager.GetString("MonthlySubstractiveHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlySubtractiveHoursReport() As String
            Get
                Return ResourceManager.GetString("MonthlySubtractiveHoursReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyWorkingDaysReport() As String
            Get
                Return ResourceManager.GetString("MonthlyWorkingDaysReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MovementReasons() As String
            Get
                Return ResourceManager.GetString("MovementReasons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MovementsSetup() As String
            Get
                Return ResourceManager.GetString("MovementsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MovementTypes() As String
            Get
                Return ResourceManager.GetString("MovementTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MyServices() As String
            Get
                Return ResourceManager.GetString("MyServices", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Navigation() As String
            Get
                Return ResourceManager.GetString("Navigation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewEmployee() As String
            Get
                Return ResourceManager.GetString("NewEmployee", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewEmployeesReport() As String
            Get
                Return ResourceManager.GetString("NewEmployeesReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewHierRequest() As String
            Get
                Return ResourceManager.GetString("NewHierRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewHireRequestReport() As String
            Get
                Return ResourceManager.GetString("NewHireRequestReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewRequest() As String
            Get
                Return ResourceManager.GetString("NewRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Nomination() As String
            Get
                Return ResourceManager.GetString("Nomination", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NotificationMethods() As String
            Get
                Return ResourceManager.GetString("NotificationMethods", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NotificationRules() As String
            Get
                Return ResourceManager.GetString("NotificationRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Notifications() As String
            Get
                Return ResourceManager.GetString("Notifications", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Occupations() As String
            Get
                Return ResourceManager.GetString("Occupations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OfficalDocuments() As String
            Get
                Return ResourceManager.GetString("OfficalDocuments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OfficialDocumentTypes() As String
            Get
                Return ResourceManager.GetString("OfficialDocumentTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OrganizationalChart() As String
            Get
                Return ResourceManager.GetString("OrganizationalChart", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OrganizationStructure() As String
            Get
                Return ResourceManager.GetString("OrganizationStructure", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OverallEvaluations() As String
            Get
                Return ResourceManager.GetString("OverallEvaluations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OverEntitlementDeductions() As String
            Get
                Return ResourceManager.GetString("OverEntitlementDeductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OverEntitlementVacationBalancesReport() As String
            Get
                Return ResourceManager.GetString("OverEntitlementVacationBalancesReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Overtime() As String
            Get
                Return ResourceManager.GetString("Overtime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OvertimeReport() As String
            Get
                Return ResourceManager.GetString("OvertimeReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OvertimeRequest() As String
            Get
                Return ResourceManager.GetString("OvertimeRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OvertimeSetup() As String
            Get
                Return ResourceManager.GetString("OvertimeSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OvertimeSheet() As String
            Get
                Return ResourceManager.GetString("OvertimeSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OvertimeSheetPayroll() As String
            Get
                Return ResourceManager.GetString("OvertimeSheetPayroll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OvertimeSheetWithAssignedRate() As String
            Get
                Return ResourceManager.GetString("OvertimeSheetWithAssignedRate", resourceCulture)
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

        Friend Shared ReadOnly Property Payroll() As String
            Get
                Return ResourceManager.GetString("Payroll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollCalculation() As String
            Get
                Return ResourceManager.GetString("PayrollCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollEmployeeDetails() As String
            Get
                Return ResourceManager.GetString("PayrollEmployeeDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollHome() As String
            Get
                Return ResourceManager.GetString("PayrollHome", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollMonths() As String
            Get
                Return ResourceManager.GetString("PayrollMonths", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollPostCalculation() As String
            Get
                Return ResourceManager.GetString("PayrollPostCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollPreCalculation() As String
            Get
                Return ResourceManager.GetString("PayrollPreCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollSetup() As String
            Get
                Return ResourceManager.GetString("PayrollSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayRollSheetReport() As String
            Get
                Return ResourceManager.GetString("PayRollSheetReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollVoucher() As String
            Get
                Return ResourceManager.GetString("PayrollVoucher", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaySlipReport() As String
            Get
                Return ResourceManager.GetString("PaySlipReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaySlipsReport() As String
            Get
                Return ResourceManager.GetString("PaySlipsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PendingRequests() As String
            Get
                Return ResourceManager.GetString("PendingRequests", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PeriodicReports() As String
            Get
                Return ResourceManager.GetString("PeriodicReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PermissionGroups() As String
            Get
                Return ResourceManager.GetString("PermissionGroups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PersonalActionFormReport() As String
            Get
                Return ResourceManager.GetString("PersonalActionFormReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PersonalInfoDetails() As String
            Get
                Return ResourceManager.GetString("PersonalInfoDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PersonalInformation() As String
            Get
                Return ResourceManager.GetString("PersonalInformation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PersonnelActionFormReport() As String
            Get
                Return ResourceManager.GetString("PersonnelActionFormReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PNATaxReport() As String
            Get
                Return ResourceManager.GetString("PNATaxReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PoliceReport() As String
            Get
                Return ResourceManager.GetString("PoliceReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Populate() As String
            Get
                Return ResourceManager.GetString("Populate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PortraitMasterPageReport() As String
            Get
                Return ResourceManager.GetString("PortraitMasterPageReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PostPayrollCalculationReport() As String
            Get
                Return ResourceManager.GetString("PostPayrollCalculationReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PostWFRequests() As String
            Get
                Return ResourceManager.GetString("PostWFRequests", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Pre_EmployementCheckListReport() As String
            Get
                Return ResourceManager.GetString("Pre_EmployementCheckListReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PreEmploymentCheckList() As String
            Get
                Return ResourceManager.GetString("PreEmploymentCheckList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PREmployeeCalculations() As String
            Get
                Return ResourceManager.GetString("PREmployeeCalculations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PREmployeeProfiles() As String
            Get
                Return ResourceManager.GetString("PREmployeeProfiles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrePayment() As String
            Get
                Return ResourceManager.GetString("PrePayment", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrePaymentDetails() As String
            Get
                Return ResourceManager.GetString("PrePaymentDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrevJobs() As String
            Get
                Return ResourceManager.GetString("PrevJobs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrintPaySlipsReport() As String
            Get
                Return ResourceManager.GetString("PrintPaySlipsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Properties() As String
            Get
                Return ResourceManager.GetString("Properties", resourceCulture)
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

        Friend Shared ReadOnly Property PublicHolidays() As String
            Get
                Return ResourceManager.GetString("PublicHolidays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PublicHolidaysRequest() As String
            Get
                Return ResourceManager.GetString("PublicHolidaysRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PublicHolidayWorkedRequestReport() As String
            Get
                Return ResourceManager.GetString("PublicHolidayWorkedRequestReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property R10Report() As String
            Get
                Return ResourceManager.GetString("R10Report", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property R5Report() As String
            Get
                Return ResourceManager.GetString("R5Report", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecognitionReport() As String
            Get
                Return ResourceManager.GetString("RecognitionReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecognitionRequest() As String
            Get
                Return ResourceManager.GetString("RecognitionRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Recognitions() As String
            Get
                Return ResourceManager.GetString("Recognitions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecognitionsSetup() As String
            Get
                Return ResourceManager.GetString("RecognitionsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Religions() As String
            Get
                Return ResourceManager.GetString("Religions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Reports() As String
            Get
                Return ResourceManager.GetString("Reports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReportsSetup() As String
            Get
                Return ResourceManager.GetString("ReportsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequesterRules() As String
            Get
                Return ResourceManager.GetString("RequesterRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequestsPipeline() As String
            Get
                Return ResourceManager.GetString("RequestsPipeline", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequestTypeRules() As String
            Get
                Return ResourceManager.GetString("RequestTypeRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequestTypes() As String
            Get
                Return ResourceManager.GetString("RequestTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReservedVacationsByMonthReport() As String
            Get
                Return ResourceManager.GetString("ReservedVacationsByMonthReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Roles() As String
            Get
                Return ResourceManager.GetString("Roles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Rules() As String
            Get
                Return ResourceManager.GetString("Rules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalariesByMonthReport() As String
            Get
                Return ResourceManager.GetString("SalariesByMonthReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalariesSheets() As String
            Get
                Return ResourceManager.GetString("SalariesSheets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalariesTransferReport() As String
            Get
                Return ResourceManager.GetString("SalariesTransferReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalaryAdvanceRequest() As String
            Get
                Return ResourceManager.GetString("SalaryAdvanceRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalaryAdvanceRequestReport() As String
            Get
                Return ResourceManager.GetString("SalaryAdvanceRequestReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalaryAdvanceSheet() As String
            Get
                Return ResourceManager.GetString("SalaryAdvanceSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalaryReviewReport() As String
            Get
                Return ResourceManager.GetString("SalaryReviewReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalaryTransfare() As String
            Get
                Return ResourceManager.GetString("SalaryTransfare", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalaryTransferRequest() As String
            Get
                Return ResourceManager.GetString("SalaryTransferRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalaryTransferRequestReport() As String
            Get
                Return ResourceManager.GetString("SalaryTransferRequestReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalaryTransfers() As String
            Get
                Return ResourceManager.GetString("SalaryTransfers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Salutations() As String
            Get
                Return ResourceManager.GetString("Salutations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SchedularSheet() As String
            Get
                Return ResourceManager.GetString("SchedularSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SchoolTypesSetup() As String
            Get
                Return ResourceManager.GetString("SchoolTypesSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Scouter() As String
            Get
                Return ResourceManager.GetString("Scouter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ScouterLeaveTypes() As String
            Get
                Return ResourceManager.GetString("ScouterLeaveTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ScouterMonitor() As String
            Get
                Return ResourceManager.GetString("ScouterMonitor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ScouterSetup() As String
            Get
                Return ResourceManager.GetString("ScouterSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Security() As String
            Get
                Return ResourceManager.GetString("Security", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SecurityReport() As String
            Get
                Return ResourceManager.GetString("SecurityReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ServiceChanrgeSetup() As String
            Get
                Return ResourceManager.GetString("ServiceChanrgeSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ServiceCharge() As String
            Get
                Return ResourceManager.GetString("ServiceCharge", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ServiceChargeMain() As String
            Get
                Return ResourceManager.GetString("ServiceChargeMain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ServiceChargePointRules() As String
            Get
                Return ResourceManager.GetString("ServiceChargePointRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ServiceChargeSetup() As String
            Get
                Return ResourceManager.GetString("ServiceChargeSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Setup() As String
            Get
                Return ResourceManager.GetString("Setup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SetupReports() As String
            Get
                Return ResourceManager.GetString("SetupReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Shifts() As String
            Get
                Return ResourceManager.GetString("Shifts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShiftsSetup() As String
            Get
                Return ResourceManager.GetString("ShiftsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignaledRequests() As String
            Get
                Return ResourceManager.GetString("SignaledRequests", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurity() As String
            Get
                Return ResourceManager.GetString("SocialSecurity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityAllowances() As String
            Get
                Return ResourceManager.GetString("SocialSecurityAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityExemptions() As String
            Get
                Return ResourceManager.GetString("SocialSecurityExemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityMain() As String
            Get
                Return ResourceManager.GetString("SocialSecurityMain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityReports() As String
            Get
                Return ResourceManager.GetString("SocialSecurityReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecuritySetup() As String
            Get
                Return ResourceManager.GetString("SocialSecuritySetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecuritySharedRules() As String
            Get
                Return ResourceManager.GetString("SocialSecuritySharedRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecuritySharedTypes() As String
            Get
                Return ResourceManager.GetString("SocialSecuritySharedTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SpecialDetails() As String
            Get
                Return ResourceManager.GetString("SpecialDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SpecialReport() As String
            Get
                Return ResourceManager.GetString("SpecialReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Sponsers() As String
            Get
                Return ResourceManager.GetString("Sponsers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSDetailDeductionReport() As String
            Get
                Return ResourceManager.GetString("SSDetailDeductionReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSMembersListReport() As String
            Get
                Return ResourceManager.GetString("SSMembersListReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSMonthlyEmployerContributionReport() As String
            Get
                Return ResourceManager.GetString("SSMonthlyEmployerContributionReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSMonthlySignatureReport() As String
            Get
                Return ResourceManager.GetString("SSMonthlySignatureReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSMonthlySubscriptionReport() As String
            Get
                Return ResourceManager.GetString("SSMonthlySubscriptionReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSSubscriptionFormReport() As String
            Get
                Return ResourceManager.GetString("SSSubscriptionFormReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSTerminatedMonthlySupplementReport() As String
            Get
                Return ResourceManager.GetString("SSTerminatedMonthlySupplementReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatementOfAccountReport() As String
            Get
                Return ResourceManager.GetString("StatementOfAccountReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatesChangeRequest() As String
            Get
                Return ResourceManager.GetString("StatesChangeRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatusChangeRequestReport() As String
            Get
                Return ResourceManager.GetString("StatusChangeRequestReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property String1() As String
            Get
                Return ResourceManager.GetString("String1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property String2() As String
            Get
                Return ResourceManager.GetString("String2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Subjects() As String
            Get
                Return ResourceManager.GetString("Subjects", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SummaryVacationCostByMonthReport() As String
            Get
                Return ResourceManager.GetString("SummaryVacationCostByMonthReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemAlerts() As String
            Get
                Return ResourceManager.GetString("SystemAlerts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemInputMasks() As String
            Get
                Return ResourceManager.GetString("SystemInputMasks", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemLexicon() As String
            Get
                Return ResourceManager.GetString("SystemLexicon", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemParameters() As String
            Get
                Return ResourceManager.GetString("SystemParameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemPreferencesSetup() As String
            Get
                Return ResourceManager.GetString("SystemPreferencesSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemSetupHome() As String
            Get
                Return ResourceManager.GetString("SystemSetupHome", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TCodes() As String
            Get
                Return ResourceManager.GetString("TCodes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Terminate() As String
            Get
                Return ResourceManager.GetString("Terminate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminatedEmployeesReport() As String
            Get
                Return ResourceManager.GetString("TerminatedEmployeesReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationCalculation() As String
            Get
                Return ResourceManager.GetString("TerminationCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationDetails() As String
            Get
                Return ResourceManager.GetString("TerminationDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationReasons() As String
            Get
                Return ResourceManager.GetString("TerminationReasons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationRequest() As String
            Get
                Return ResourceManager.GetString("TerminationRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationRequestReport() As String
            Get
                Return ResourceManager.GetString("TerminationRequestReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketClass() As String
            Get
                Return ResourceManager.GetString("TicketClass", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketCosts() As String
            Get
                Return ResourceManager.GetString("TicketCosts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketRequestReport() As String
            Get
                Return ResourceManager.GetString("TicketRequestReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketSector() As String
            Get
                Return ResourceManager.GetString("TicketSector", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketsSetup() As String
            Get
                Return ResourceManager.GetString("TicketsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketStatementReport() As String
            Get
                Return ResourceManager.GetString("TicketStatementReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Timekeeping() As String
            Get
                Return ResourceManager.GetString("Timekeeping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TimekeepingHome() As String
            Get
                Return ResourceManager.GetString("TimekeepingHome", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKDevices() As String
            Get
                Return ResourceManager.GetString("TKDevices", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKInterfaces() As String
            Get
                Return ResourceManager.GetString("TKInterfaces", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ToggleNavigation() As String
            Get
                Return ResourceManager.GetString("ToggleNavigation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalTakenVacationsReport() As String
            Get
                Return ResourceManager.GetString("TotalTakenVacationsReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Training() As String
            Get
                Return ResourceManager.GetString("Training", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TrainingCourseAttendanceReport() As String
            Get
                Return ResourceManager.GetString("TrainingCourseAttendanceReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TrainingHome() As String
            Get
                Return ResourceManager.GetString("TrainingHome", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TrainingNeeds() As String
            Get
                Return ResourceManager.GetString("TrainingNeeds", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TrainingSetup() As String
            Get
                Return ResourceManager.GetString("TrainingSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TrainingTargets() As String
            Get
                Return ResourceManager.GetString("TrainingTargets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TurnOverForBudgetReport() As String
            Get
                Return ResourceManager.GetString("TurnOverForBudgetReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnifiedSocialSecurityReport() As String
            Get
                Return ResourceManager.GetString("UnifiedSocialSecurityReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnTerminate() As String
            Get
                Return ResourceManager.GetString("UnTerminate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UserPermissions() As String
            Get
                Return ResourceManager.GetString("UserPermissions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UserProfiles() As String
            Get
                Return ResourceManager.GetString("UserProfiles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Vacation() As String
            Get
                Return ResourceManager.GetString("Vacation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationConsumptionSummaryReport() As String
            Get
                Return ResourceManager.GetString("VacationConsumptionSummaryReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationCurrentBalances() As String
            Get
                Return ResourceManager.GetString("VacationCurrentBalances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationCurrentBalancesReport() As String
            Get
                Return ResourceManager.GetString("VacationCurrentBalancesReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationEntitlements() As String
            Get
                Return ResourceManager.GetString("VacationEntitlements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationEOMBalancesReport() As String
            Get
                Return ResourceManager.GetString("VacationEOMBalancesReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationReports() As String
            Get
                Return ResourceManager.GetString("VacationReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationRequest() As String
            Get
                Return ResourceManager.GetString("VacationRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationRequestReport() As String
            Get
                Return ResourceManager.GetString("VacationRequestReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Vacations() As String
            Get
                Return ResourceManager.GetString("Vacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationSheetReport() As String
            Get
                Return ResourceManager.GetString("VacationSheetReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationsSetup() As String
            Get
                Return ResourceManager.GetString("VacationsSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationsSheet() As String
            Get
                Return ResourceManager.GetString("VacationsSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationStatementReport() As String
            Get
                Return ResourceManager.GetString("VacationStatementReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VoucherTypes() As String
            Get
                Return ResourceManager.GetString("VoucherTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningReport() As String
            Get
                Return ResourceManager.GetString("WarningReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningRequest() As String
            Get
                Return ResourceManager.GetString("WarningRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningRequestReport() As String
            Get
                Return ResourceManager.GetString("WarningRequestReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Warnings() As String
            Get
                Return ResourceManager.GetString("Warnings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningsSetup() As String
            Get
                Return ResourceManager.GetString("WarningsSetup", resourceCulture)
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

        Friend Shared ReadOnly Property WFEmailTemplates() As String
            Get
                Return ResourceManager.GetString("WFEmailTemplates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFPostingRoles() As String
            Get
                Return ResourceManager.GetString("WFPostingRoles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkflowParameters() As String
            Get
                Return ResourceManager.GetString("WorkflowParameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkFlowReports() As String
            Get
                Return ResourceManager.GetString("WorkFlowReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkflowSetup() As String
            Get
                Return ResourceManager.GetString("WorkflowSetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkPermit() As String
            Get
                Return ResourceManager.GetString("WorkPermit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YearlyReports() As String
            Get
                Return ResourceManager.GetString("YearlyReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YTDDeductionReport() As String
            Get
                Return ResourceManager.GetString("YTDDeductionReport", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
