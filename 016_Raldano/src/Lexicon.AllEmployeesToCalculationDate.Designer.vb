Option Strict On
Option Explicit On


Namespace My.Resources

    Partial Friend Class Lexicon

        Friend Shared ReadOnly Property AllEmployees() As String
            Get
                Return ResourceManager.GetString("AllEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Allowance() As String
            Get
                Return ResourceManager.GetString("Allowance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceAlternate() As String
            Get
                Return ResourceManager.GetString("AllowanceAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceAmount() As String
            Get
                Return ResourceManager.GetString("AllowanceAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceCode() As String
            Get
                Return ResourceManager.GetString("AllowanceCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceCollection() As String
            Get
                Return ResourceManager.GetString("AllowanceCollection", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceDescription() As String
            Get
                Return ResourceManager.GetString("AllowanceDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceDetails() As String
            Get
                Return ResourceManager.GetString("AllowanceDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceMinimumDays() As String
            Get
                Return ResourceManager.GetString("AllowanceMinimumDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceName() As String
            Get
                Return ResourceManager.GetString("AllowanceName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceNameAlternate() As String
            Get
                Return ResourceManager.GetString("AllowanceNameAlternate", resourceCulture)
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

        Friend Shared ReadOnly Property AllowancesAndDeductionsByMonth() As String
            Get
                Return ResourceManager.GetString("AllowancesAndDeductionsByMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowancesChange() As String
            Get
                Return ResourceManager.GetString("AllowancesChange", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowancesCollectionConfirmationMsg() As String
            Get
                Return ResourceManager.GetString("AllowancesCollectionConfirmationMsg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property allowancessheet() As String
            Get
                Return ResourceManager.GetString("allowancessheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceType() As String
            Get
                Return ResourceManager.GetString("AllowanceType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceTypes() As String
            Get
                Return ResourceManager.GetString("AllowanceTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowChangingDailyRateinCasualSheet() As String
            Get
                Return ResourceManager.GetString("AllowChangingDailyRateinCasualSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowChangingSuggestedEmployeeNumber() As String
            Get
                Return ResourceManager.GetString("AllowChangingSuggestedEmployeeNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowClearingMovementsUponEmployeeRehire() As String
            Get
                Return ResourceManager.GetString("AllowClearingMovementsUponEmployeeRehire", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowedAmount() As String
            Get
                Return ResourceManager.GetString("AllowedAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowedHours() As String
            Get
                Return ResourceManager.GetString("AllowedHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowFutureTerminationCalculation() As String
            Get
                Return ResourceManager.GetString("AllowFutureTerminationCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowLockerSharing() As String
            Get
                Return ResourceManager.GetString("AllowLockerSharing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowPreventWorkingOnNextMonthAttendance() As String
            Get
                Return ResourceManager.GetString("AllowPreventWorkingOnNextMonthAttendance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowTerminationOnClosedMonth() As String
            Get
                Return ResourceManager.GetString("AllowTerminationOnClosedMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllStatus() As String
            Get
                Return ResourceManager.GetString("AllStatus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AlternateFamilyName() As String
            Get
                Return ResourceManager.GetString("AlternateFamilyName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AlternateFirstName() As String
            Get
                Return ResourceManager.GetString("AlternateFirstName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AlternateLanguage() As String
            Get
                Return ResourceManager.GetString("AlternateLanguage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AlternateName() As String
            Get
                Return ResourceManager.GetString("AlternateName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AlternateName_() As String
            Get
                Return ResourceManager.GetString("AlternateName_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AlternateNames() As String
            Get
                Return ResourceManager.GetString("AlternateNames", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AlternateSecondName() As String
            Get
                Return ResourceManager.GetString("AlternateSecondName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AlternateThirdName() As String
            Get
                Return ResourceManager.GetString("AlternateThirdName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Amount() As String
            Get
                Return ResourceManager.GetString("Amount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Amount_Cr() As String
            Get
                Return ResourceManager.GetString("Amount_Cr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Amount_Dr() As String
            Get
                Return ResourceManager.GetString("Amount_Dr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property and_() As String
            Get
                Return ResourceManager.GetString("and_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AnnualBudget() As String
            Get
                Return ResourceManager.GetString("AnnualBudget", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AnnualBudgetDiscripencies() As String
            Get
                Return ResourceManager.GetString("AnnualBudgetDiscripencies", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AP() As String
            Get
                Return ResourceManager.GetString("AP", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Apply() As String
            Get
                Return ResourceManager.GetString("Apply", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApplyEmployeeMovementIncreases() As String
            Get
                Return ResourceManager.GetString("ApplyEmployeeMovementIncreases", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApplyEmployeeMovements() As String
            Get
                Return ResourceManager.GetString("ApplyEmployeeMovements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApplyMidMonthIncreaseToBasicSalary() As String
            Get
                Return ResourceManager.GetString("ApplyMidMonthIncreaseToBasicSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApplyOnAllEmployees() As String
            Get
                Return ResourceManager.GetString("ApplyOnAllEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApplyOnAllRecipient() As String
            Get
                Return ResourceManager.GetString("ApplyOnAllRecipient", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApplyOnAllRequests() As String
            Get
                Return ResourceManager.GetString("ApplyOnAllRequests", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApprovalRequests() As String
            Get
                Return ResourceManager.GetString("ApprovalRequests", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApprovedCount() As String
            Get
                Return ResourceManager.GetString("ApprovedCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApprovedDate() As String
            Get
                Return ResourceManager.GetString("ApprovedDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApprovedFirstInstallmentMonth() As String
            Get
                Return ResourceManager.GetString("ApprovedFirstInstallmentMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApprovedHours() As String
            Get
                Return ResourceManager.GetString("ApprovedHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApprovedMessage() As String
            Get
                Return ResourceManager.GetString("ApprovedMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApprovedOn() As String
            Get
                Return ResourceManager.GetString("ApprovedOn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApproximateRate() As String
            Get
                Return ResourceManager.GetString("ApproximateRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Archive() As String
            Get
                Return ResourceManager.GetString("Archive", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ArchivedEmployees() As String
            Get
                Return ResourceManager.GetString("ArchivedEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ArchivedEmployees_() As String
            Get
                Return ResourceManager.GetString("ArchivedEmployees_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Areyousure() As String
            Get
                Return ResourceManager.GetString("Areyousure", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Areyousuretoaddtothiscollection() As String
            Get
                Return ResourceManager.GetString("Areyousuretoaddtothiscollection", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ArrivalDate() As String
            Get
                Return ResourceManager.GetString("ArrivalDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ArrivalTime() As String
            Get
                Return ResourceManager.GetString("ArrivalTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AssignedRateOvertime() As String
            Get
                Return ResourceManager.GetString("AssignedRateOvertime", resourceCulture)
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

        Friend Shared ReadOnly Property AttendanceDetails() As String
            Get
                Return ResourceManager.GetString("AttendanceDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceErrorLog() As String
            Get
                Return ResourceManager.GetString("AttendanceErrorLog", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceInDay() As String
            Get
                Return ResourceManager.GetString("AttendanceInDay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceLog() As String
            Get
                Return ResourceManager.GetString("AttendanceLog", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceMaximumHours() As String
            Get
                Return ResourceManager.GetString("AttendanceMaximumHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceRecord() As String
            Get
                Return ResourceManager.GetString("AttendanceRecord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceRecord_() As String
            Get
                Return ResourceManager.GetString("AttendanceRecord_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceSheet() As String
            Get
                Return ResourceManager.GetString("AttendanceSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceSheetMode() As String
            Get
                Return ResourceManager.GetString("AttendanceSheetMode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Attendees() As String
            Get
                Return ResourceManager.GetString("Attendees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendeesInDay() As String
            Get
                Return ResourceManager.GetString("AttendeesInDay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AuditLogTables() As String
            Get
                Return ResourceManager.GetString("AuditLogTables", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AutoAdjustVacationDaysAccordingtoCalendarDays() As String
            Get
                Return ResourceManager.GetString("AutoAdjustVacationDaysAccordingtoCalendarDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AutoClosed() As String
            Get
                Return ResourceManager.GetString("AutoClosed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AutoCredit() As String
            Get
                Return ResourceManager.GetString("AutoCredit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AutoPostTime() As String
            Get
                Return ResourceManager.GetString("AutoPostTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AutoPostTimes() As String
            Get
                Return ResourceManager.GetString("AutoPostTimes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AverageAmountIncludedInSocialSecuritySalaryCalculation() As String
            Get
                Return ResourceManager.GetString("AverageAmountIncludedInSocialSecuritySalaryCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BackOfficeAccounts() As String
            Get
                Return ResourceManager.GetString("BackOfficeAccounts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BackupDatabaseBeforeMonthClosure() As String
            Get
                Return ResourceManager.GetString("BackupDatabaseBeforeMonthClosure", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Balance() As String
            Get
                Return ResourceManager.GetString("Balance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BalanceAfter() As String
            Get
                Return ResourceManager.GetString("BalanceAfter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Bank() As String
            Get
                Return ResourceManager.GetString("Bank", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankAccount() As String
            Get
                Return ResourceManager.GetString("BankAccount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankAcountNumber() As String
            Get
                Return ResourceManager.GetString("BankAcountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankBranch() As String
            Get
                Return ResourceManager.GetString("BankBranch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankBranchCode() As String
            Get
                Return ResourceManager.GetString("BankBranchCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Bankbranchdetails() As String
            Get
                Return ResourceManager.GetString("Bankbranchdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankBranches() As String
            Get
                Return ResourceManager.GetString("BankBranches", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankBranchName() As String
            Get
                Return ResourceManager.GetString("BankBranchName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankBranchReport() As String
            Get
                Return ResourceManager.GetString("BankBranchReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankCode() As String
            Get
                Return ResourceManager.GetString("BankCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankName() As String
            Get
                Return ResourceManager.GetString("BankName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankNameAlternate() As String
            Get
                Return ResourceManager.GetString("BankNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankPayments() As String
            Get
                Return ResourceManager.GetString("BankPayments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankPayRollList() As String
            Get
                Return ResourceManager.GetString("BankPayRollList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankPropertyCode() As String
            Get
                Return ResourceManager.GetString("BankPropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankTransfers() As String
            Get
                Return ResourceManager.GetString("BankTransfers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankTransferTypeEnum() As String
            Get
                Return ResourceManager.GetString("BankTransferTypeEnum", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Basic() As String
            Get
                Return ResourceManager.GetString("Basic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BasicSal() As String
            Get
                Return ResourceManager.GetString("BasicSal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BasicSal_() As String
            Get
                Return ResourceManager.GetString("BasicSal_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BasicSalary() As String
            Get
                Return ResourceManager.GetString("BasicSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BasicSalaryPercent() As String
            Get
                Return ResourceManager.GetString("BasicSalaryPercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BasicSalaryReconciliation() As String
            Get
                Return ResourceManager.GetString("BasicSalaryReconciliation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BasicSalaryVariance() As String
            Get
                Return ResourceManager.GetString("BasicSalaryVariance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BeforeBalance() As String
            Get
                Return ResourceManager.GetString("BeforeBalance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BelowBorderExemptionPercent() As String
            Get
                Return ResourceManager.GetString("BelowBorderExemptionPercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Beneficiary() As String
            Get
                Return ResourceManager.GetString("Beneficiary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BenficiaryName() As String
            Get
                Return ResourceManager.GetString("BenficiaryName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BirthDate() As String
            Get
                Return ResourceManager.GetString("BirthDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BirthDate_() As String
            Get
                Return ResourceManager.GetString("BirthDate_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BirthInformations() As String
            Get
                Return ResourceManager.GetString("BirthInformations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BirthPlace() As String
            Get
                Return ResourceManager.GetString("BirthPlace", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Blocked() As String
            Get
                Return ResourceManager.GetString("Blocked", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BlockHR() As String
            Get
                Return ResourceManager.GetString("BlockHR", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BlockTK() As String
            Get
                Return ResourceManager.GetString("BlockTK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BloodType() As String
            Get
                Return ResourceManager.GetString("BloodType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Boaccountdetails() As String
            Get
                Return ResourceManager.GetString("Boaccountdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Boaccounts() As String
            Get
                Return ResourceManager.GetString("Boaccounts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOAllowanceMapping() As String
            Get
                Return ResourceManager.GetString("BOAllowanceMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Boallowancemappingdetails() As String
            Get
                Return ResourceManager.GetString("Boallowancemappingdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Boallowancemappings() As String
            Get
                Return ResourceManager.GetString("Boallowancemappings", resourceCulture)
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

        Friend Shared ReadOnly Property Bodeductionmappingdetails() As String
            Get
                Return ResourceManager.GetString("Bodeductionmappingdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Bodeductionmappings() As String
            Get
                Return ResourceManager.GetString("Bodeductionmappings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BODueSalaryMapping() As String
            Get
                Return ResourceManager.GetString("BODueSalaryMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Boduesalarymappingdetails() As String
            Get
                Return ResourceManager.GetString("Boduesalarymappingdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Boduesalarymappings() As String
            Get
                Return ResourceManager.GetString("Boduesalarymappings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOIndemnityMapping() As String
            Get
                Return ResourceManager.GetString("BOIndemnityMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Boindemnitymappingdetails() As String
            Get
                Return ResourceManager.GetString("Boindemnitymappingdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Boindemnitymappings() As String
            Get
                Return ResourceManager.GetString("Boindemnitymappings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BonusEligibility() As String
            Get
                Return ResourceManager.GetString("BonusEligibility", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BonusEligibilityChange() As String
            Get
                Return ResourceManager.GetString("BonusEligibilityChange", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BonusMonth() As String
            Get
                Return ResourceManager.GetString("BonusMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BonusSalaryCalculationBasedonPreviousMonth() As String
            Get
                Return ResourceManager.GetString("BonusSalaryCalculationBasedonPreviousMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BonusSalaryRule() As String
            Get
                Return ResourceManager.GetString("BonusSalaryRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOStatisticMapping() As String
            Get
                Return ResourceManager.GetString("BOStatisticMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Bostatisticmappingdetails() As String
            Get
                Return ResourceManager.GetString("Bostatisticmappingdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Bostatisticmappings() As String
            Get
                Return ResourceManager.GetString("Bostatisticmappings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOSystemCode() As String
            Get
                Return ResourceManager.GetString("BOSystemCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOSystemPath() As String
            Get
                Return ResourceManager.GetString("BOSystemPath", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Botcodesetupdetails() As String
            Get
                Return ResourceManager.GetString("Botcodesetupdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Botcodesetups() As String
            Get
                Return ResourceManager.GetString("Botcodesetups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Both() As String
            Get
                Return ResourceManager.GetString("Both", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOTicketMapping() As String
            Get
                Return ResourceManager.GetString("BOTicketMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Boticketmappingdetails() As String
            Get
                Return ResourceManager.GetString("Boticketmappingdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Boticketmappings() As String
            Get
                Return ResourceManager.GetString("Boticketmappings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOVacationTypeMapping() As String
            Get
                Return ResourceManager.GetString("BOVacationTypeMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Bovacationtypemappingdetails() As String
            Get
                Return ResourceManager.GetString("Bovacationtypemappingdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Bovacationtypemappings() As String
            Get
                Return ResourceManager.GetString("Bovacationtypemappings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Bovouchertypesetupdetails() As String
            Get
                Return ResourceManager.GetString("Bovouchertypesetupdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Bovouchertypesetups() As String
            Get
                Return ResourceManager.GetString("Bovouchertypesetups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BreachOfContract() As String
            Get
                Return ResourceManager.GetString("BreachOfContract", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BreakHours() As String
            Get
                Return ResourceManager.GetString("BreakHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Breakmustbewithinshifthours() As String
            Get
                Return ResourceManager.GetString("Breakmustbewithinshifthours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BroughtForwardBalance() As String
            Get
                Return ResourceManager.GetString("BroughtForwardBalance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Browse() As String
            Get
                Return ResourceManager.GetString("Browse", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Budget() As String
            Get
                Return ResourceManager.GetString("Budget", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BudgetedManning() As String
            Get
                Return ResourceManager.GetString("BudgetedManning", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BudgetHeadcount() As String
            Get
                Return ResourceManager.GetString("BudgetHeadcount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BudgetYear() As String
            Get
                Return ResourceManager.GetString("BudgetYear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BusinessEmail() As String
            Get
                Return ResourceManager.GetString("BusinessEmail", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ByAdminUnit() As String
            Get
                Return ResourceManager.GetString("ByAdminUnit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ByAmount() As String
            Get
                Return ResourceManager.GetString("ByAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ByCost() As String
            Get
                Return ResourceManager.GetString("ByCost", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ByCount() As String
            Get
                Return ResourceManager.GetString("ByCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ByCourse() As String
            Get
                Return ResourceManager.GetString("ByCourse", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ByDays() As String
            Get
                Return ResourceManager.GetString("ByDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ByDaysAndAmount() As String
            Get
                Return ResourceManager.GetString("ByDaysAndAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ByDocument() As String
            Get
                Return ResourceManager.GetString("ByDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ByEmployee() As String
            Get
                Return ResourceManager.GetString("ByEmployee", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ByOccupation() As String
            Get
                Return ResourceManager.GetString("ByOccupation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ByProperty() As String
            Get
                Return ResourceManager.GetString("ByProperty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ByTK() As String
            Get
                Return ResourceManager.GetString("ByTK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ByVacation() As String
            Get
                Return ResourceManager.GetString("ByVacation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateAdvancesDeduction() As String
            Get
                Return ResourceManager.GetString("CalculateAdvancesDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateAutoCreditVacationDeduction() As String
            Get
                Return ResourceManager.GetString("CalculateAutoCreditVacationDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateCityLedgersDeduction() As String
            Get
                Return ResourceManager.GetString("CalculateCityLedgersDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateCurrentEmployeeLoanDeduction() As String
            Get
                Return ResourceManager.GetString("CalculateCurrentEmployeeLoanDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateCurrentEmployeeSalaryTransfers() As String
            Get
                Return ResourceManager.GetString("CalculateCurrentEmployeeSalaryTransfers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateDeductedVacationsAmount() As String
            Get
                Return ResourceManager.GetString("CalculateDeductedVacationsAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeAccrualPaymentAllowance() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeAccrualPaymentAllowance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeActualBasicSalary() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeActualBasicSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeAnnualAutoCreditVacationForYearEnd() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeAnnualAutoCreditVacationForYearEnd", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeBonusSalaryAllowance() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeBonusSalaryAllowance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeDays() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeDueSalary() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeDueSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeIncomeTaxDeduction() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeIncomeTaxDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeMedicalInsuranceDeduction() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeMedicalInsuranceDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeMonthlyAutoCreditByPayMonth() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeMonthlyAutoCreditByPayMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeMonthlyPayrollVacations() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeMonthlyPayrollVacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeMonthlyTicketAccrual() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeMonthlyTicketAccrual", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeOvertimeAllowance() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeOvertimeAllowance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeRecurringAllowances() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeRecurringAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeRecurringDeductions() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeRecurringDeductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeServiceChargeAllowance() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeServiceChargeAllowance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeSubtractiveHoursDeduction() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeSubtractiveHoursDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeTicketAllowance() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeTicketAllowance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeVacationCurrentBalances() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeVacationCurrentBalances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateEmployeeVacationEntitlements() As String
            Get
                Return ResourceManager.GetString("CalculateEmployeeVacationEntitlements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateFundsDeduction() As String
            Get
                Return ResourceManager.GetString("CalculateFundsDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateIndemnity() As String
            Get
                Return ResourceManager.GetString("CalculateIndemnity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculatePaidVacationsAmount() As String
            Get
                Return ResourceManager.GetString("CalculatePaidVacationsAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculatePayroll() As String
            Get
                Return ResourceManager.GetString("CalculatePayroll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateSalaryEveryMonth() As String
            Get
                Return ResourceManager.GetString("CalculateSalaryEveryMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateSCEveryMonth() As String
            Get
                Return ResourceManager.GetString("CalculateSCEveryMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateSocialSecurityDeduction() As String
            Get
                Return ResourceManager.GetString("CalculateSocialSecurityDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateSocialSecurityForNewlyHire() As String
            Get
                Return ResourceManager.GetString("CalculateSocialSecurityForNewlyHire", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateSocialSecutirySalary() As String
            Get
                Return ResourceManager.GetString("CalculateSocialSecutirySalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateTerminatedEmployeeLoanDeduction() As String
            Get
                Return ResourceManager.GetString("CalculateTerminatedEmployeeLoanDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateTerminatedEmployeeSalaryTransfers() As String
            Get
                Return ResourceManager.GetString("CalculateTerminatedEmployeeSalaryTransfers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculationBasedOnPreviousMonthData() As String
            Get
                Return ResourceManager.GetString("CalculationBasedOnPreviousMonthData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculationDate() As String
            Get
                Return ResourceManager.GetString("CalculationDate", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
