Namespace My.Resources

    Partial Friend Class Lexicon

        Friend Shared ReadOnly Property ShortNames() As String
            Get
                Return ResourceManager.GetString("ShortNames", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowAllMenus() As String
            Get
                Return ResourceManager.GetString("ShowAllMenus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowAllSelectedVacationTypes() As String
            Get
                Return ResourceManager.GetString("ShowAllSelectedVacationTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowCashList() As String
            Get
                Return ResourceManager.GetString("ShowCashList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowEmployeePicturesGender() As String
            Get
                Return ResourceManager.GetString("ShowEmployeePicturesGender", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowInactiveSalaryTransferOnly() As String
            Get
                Return ResourceManager.GetString("ShowInactiveSalaryTransferOnly", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowReconciliationAmount() As String
            Get
                Return ResourceManager.GetString("ShowReconciliationAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowSalaryDistribution() As String
            Get
                Return ResourceManager.GetString("ShowSalaryDistribution", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowSelectedOnly() As String
            Get
                Return ResourceManager.GetString("ShowSelectedOnly", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowSignature1() As String
            Get
                Return ResourceManager.GetString("ShowSignature1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowSignature2() As String
            Get
                Return ResourceManager.GetString("ShowSignature2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowSignature3() As String
            Get
                Return ResourceManager.GetString("ShowSignature3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowSignature4() As String
            Get
                Return ResourceManager.GetString("ShowSignature4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowSummeryPanel() As String
            Get
                Return ResourceManager.GetString("ShowSummeryPanel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowTotalTicketBalances() As String
            Get
                Return ResourceManager.GetString("ShowTotalTicketBalances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowTotalVacationBalances() As String
            Get
                Return ResourceManager.GetString("ShowTotalVacationBalances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowWorkingDetails() As String
            Get
                Return ResourceManager.GetString("ShowWorkingDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Signaled() As String
            Get
                Return ResourceManager.GetString("Signaled", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignaledRequests() As String
            Get
                Return ResourceManager.GetString("SignaledRequests", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property signalingrole() As String
            Get
                Return ResourceManager.GetString("signalingrole", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignatureCondition() As String
            Get
                Return ResourceManager.GetString("SignatureCondition", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SIGNATUREDURATION() As String
            Get
                Return ResourceManager.GetString("SIGNATUREDURATION", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignatureHeader1() As String
            Get
                Return ResourceManager.GetString("SignatureHeader1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignatureHeader2() As String
            Get
                Return ResourceManager.GetString("SignatureHeader2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignatureHeader3() As String
            Get
                Return ResourceManager.GetString("SignatureHeader3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignatureHeader4() As String
            Get
                Return ResourceManager.GetString("SignatureHeader4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignatureOptions() As String
            Get
                Return ResourceManager.GetString("SignatureOptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignatureOrder() As String
            Get
                Return ResourceManager.GetString("SignatureOrder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignatureProperty() As String
            Get
                Return ResourceManager.GetString("SignatureProperty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignatureReminderInterval() As String
            Get
                Return ResourceManager.GetString("SignatureReminderInterval", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SigneeSupervisor() As String
            Get
                Return ResourceManager.GetString("SigneeSupervisor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignificantAllowance() As String
            Get
                Return ResourceManager.GetString("SignificantAllowance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignificantAllowanceAlternate() As String
            Get
                Return ResourceManager.GetString("SignificantAllowanceAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignificantAllowances() As String
            Get
                Return ResourceManager.GetString("SignificantAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignificantDeduction() As String
            Get
                Return ResourceManager.GetString("SignificantDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignIn() As String
            Get
                Return ResourceManager.GetString("SignIn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SingleSignatureDuration() As String
            Get
                Return ResourceManager.GetString("SingleSignatureDuration", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Size() As String
            Get
                Return ResourceManager.GetString("Size", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SkipHours() As String
            Get
                Return ResourceManager.GetString("SkipHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Skips() As String
            Get
                Return ResourceManager.GetString("Skips", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SliceAmount() As String
            Get
                Return ResourceManager.GetString("SliceAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SliceNumber() As String
            Get
                Return ResourceManager.GetString("SliceNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SMSProviderPassword() As String
            Get
                Return ResourceManager.GetString("SMSProviderPassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SMSProviderUserName() As String
            Get
                Return ResourceManager.GetString("SMSProviderUserName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurity() As String
            Get
                Return ResourceManager.GetString("SocialSecurity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityDetailDeduction() As String
            Get
                Return ResourceManager.GetString("SocialSecurityDetailDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Socialsecurityexemptiondetails() As String
            Get
                Return ResourceManager.GetString("Socialsecurityexemptiondetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Socialsecurityexemptions() As String
            Get
                Return ResourceManager.GetString("Socialsecurityexemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityMemberList() As String
            Get
                Return ResourceManager.GetString("SocialSecurityMemberList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityMonthlySubscription() As String
            Get
                Return ResourceManager.GetString("SocialSecurityMonthlySubscription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityNumber() As String
            Get
                Return ResourceManager.GetString("SocialSecurityNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityRules() As String
            Get
                Return ResourceManager.GetString("SocialSecurityRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecuritySalary() As String
            Get
                Return ResourceManager.GetString("SocialSecuritySalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecuritySubscriptionForm() As String
            Get
                Return ResourceManager.GetString("SocialSecuritySubscriptionForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityTerminationCode() As String
            Get
                Return ResourceManager.GetString("SocialSecurityTerminationCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityTypes() As String
            Get
                Return ResourceManager.GetString("SocialSecurityTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialServicesTaxPercent() As String
            Get
                Return ResourceManager.GetString("SocialServicesTaxPercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SortGroupBy() As String
            Get
                Return ResourceManager.GetString("SortGroupBy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SortingOptions() As String
            Get
                Return ResourceManager.GetString("SortingOptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SpecialDetails() As String
            Get
                Return ResourceManager.GetString("SpecialDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SpecialExemptions() As String
            Get
                Return ResourceManager.GetString("SpecialExemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SpecialRole() As String
            Get
                Return ResourceManager.GetString("SpecialRole", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Specialty() As String
            Get
                Return ResourceManager.GetString("Specialty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SplitDependantExemptionBetweenSpouses() As String
            Get
                Return ResourceManager.GetString("SplitDependantExemptionBetweenSpouses", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Sponser() As String
            Get
                Return ResourceManager.GetString("Sponser", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SponserCode() As String
            Get
                Return ResourceManager.GetString("SponserCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SponserDetails() As String
            Get
                Return ResourceManager.GetString("SponserDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SponserName() As String
            Get
                Return ResourceManager.GetString("SponserName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Sponsers() As String
            Get
                Return ResourceManager.GetString("Sponsers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Sponsor() As String
            Get
                Return ResourceManager.GetString("Sponsor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SpouseName() As String
            Get
                Return ResourceManager.GetString("SpouseName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SQLDatabaseName_EditForm() As String
            Get
                Return ResourceManager.GetString("SQLDatabaseName_EditForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SQLServerLoginName_EditForm() As String
            Get
                Return ResourceManager.GetString("SQLServerLoginName_EditForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SQLServerLoginPassword_EditForm() As String
            Get
                Return ResourceManager.GetString("SQLServerLoginPassword_EditForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SQLServerName_EditForm() As String
            Get
                Return ResourceManager.GetString("SQLServerName_EditForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SS_() As String
            Get
                Return ResourceManager.GetString("SS_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSActualDaysMin() As String
            Get
                Return ResourceManager.GetString("SSActualDaysMin", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSCompanyName() As String
            Get
                Return ResourceManager.GetString("SSCompanyName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSEmployerNumber() As String
            Get
                Return ResourceManager.GetString("SSEmployerNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSLiaisonName() As String
            Get
                Return ResourceManager.GetString("SSLiaisonName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSNumber_() As String
            Get
                Return ResourceManager.GetString("SSNumber_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSPropertyName() As String
            Get
                Return ResourceManager.GetString("SSPropertyName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSRoundingDecimals() As String
            Get
                Return ResourceManager.GetString("SSRoundingDecimals", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSSalary() As String
            Get
                Return ResourceManager.GetString("SSSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ssshareruledetails() As String
            Get
                Return ResourceManager.GetString("Ssshareruledetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Sssharetypedetails() As String
            Get
                Return ResourceManager.GetString("Sssharetypedetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSSRuleEmployeeSharePercent() As String
            Get
                Return ResourceManager.GetString("SSSRuleEmployeeSharePercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSSRuleEmployerSharePercent() As String
            Get
                Return ResourceManager.GetString("SSSRuleEmployerSharePercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StaffHousing() As String
            Get
                Return ResourceManager.GetString("StaffHousing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StaffHousingDetails() As String
            Get
                Return ResourceManager.GetString("StaffHousingDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StandardNames() As String
            Get
                Return ResourceManager.GetString("StandardNames", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartBalance() As String
            Get
                Return ResourceManager.GetString("StartBalance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartBasicSalary() As String
            Get
                Return ResourceManager.GetString("StartBasicSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartBasicSalaryReport() As String
            Get
                Return ResourceManager.GetString("StartBasicSalaryReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartDailyRate() As String
            Get
                Return ResourceManager.GetString("StartDailyRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartDate() As String
            Get
                Return ResourceManager.GetString("StartDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartDate_() As String
            Get
                Return ResourceManager.GetString("StartDate_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartDateReport() As String
            Get
                Return ResourceManager.GetString("StartDateReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartHourlyRate() As String
            Get
                Return ResourceManager.GetString("StartHourlyRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartTime() As String
            Get
                Return ResourceManager.GetString("StartTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property State() As String
            Get
                Return ResourceManager.GetString("State", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatisticalVouchTypes() As String
            Get
                Return ResourceManager.GetString("StatisticalVouchTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Status() As String
            Get
                Return ResourceManager.GetString("Status", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatusChangeRequest() As String
            Get
                Return ResourceManager.GetString("StatusChangeRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatusCode() As String
            Get
                Return ResourceManager.GetString("StatusCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatusName() As String
            Get
                Return ResourceManager.GetString("StatusName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatusNameAlternate() As String
            Get
                Return ResourceManager.GetString("StatusNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatusReason() As String
            Get
                Return ResourceManager.GetString("StatusReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StopTransferTo() As String
            Get
                Return ResourceManager.GetString("StopTransferTo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property String1() As String
            Get
                Return ResourceManager.GetString("String1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property String3() As String
            Get
                Return ResourceManager.GetString("String3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Student() As String
            Get
                Return ResourceManager.GetString("Student", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Student_College_University_() As String
            Get
                Return ResourceManager.GetString("Student_College_University_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StudentExemption() As String
            Get
                Return ResourceManager.GetString("StudentExemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StudentMaxAge() As String
            Get
                Return ResourceManager.GetString("StudentMaxAge", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StudentTaxExemption() As String
            Get
                Return ResourceManager.GetString("StudentTaxExemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Subject_Course() As String
            Get
                Return ResourceManager.GetString("Subject_Course", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SubjectDetails() As String
            Get
                Return ResourceManager.GetString("SubjectDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SubjectName() As String
            Get
                Return ResourceManager.GetString("SubjectName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SubjectNameAlternate() As String
            Get
                Return ResourceManager.GetString("SubjectNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Subjects() As String
            Get
                Return ResourceManager.GetString("Subjects", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Submit() As String
            Get
                Return ResourceManager.GetString("Submit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Subordinates() As String
            Get
                Return ResourceManager.GetString("Subordinates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Subt_Hours() As String
            Get
                Return ResourceManager.GetString("Subt_Hours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SubtarctiveHours() As String
            Get
                Return ResourceManager.GetString("SubtarctiveHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Subtractive() As String
            Get
                Return ResourceManager.GetString("Subtractive", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SubtractiveHours() As String
            Get
                Return ResourceManager.GetString("SubtractiveHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Summarized() As String
            Get
                Return ResourceManager.GetString("Summarized", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SummaryEOMVacationCost() As String
            Get
                Return ResourceManager.GetString("SummaryEOMVacationCost", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SummaryType() As String
            Get
                Return ResourceManager.GetString("SummaryType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SuspendSalary() As String
            Get
                Return ResourceManager.GetString("SuspendSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SwiftCode() As String
            Get
                Return ResourceManager.GetString("SwiftCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SwitchTo() As String
            Get
                Return ResourceManager.GetString("SwitchTo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Symbol() As String
            Get
                Return ResourceManager.GetString("Symbol", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemAlerts() As String
            Get
                Return ResourceManager.GetString("SystemAlerts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCalendarType() As String
            Get
                Return ResourceManager.GetString("SystemCalendarType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemHumanResources() As String
            Get
                Return ResourceManager.GetString("SystemHumanResources", resourceCulture)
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

        Friend Shared ReadOnly Property SystemRecord_EditForm() As String
            Get
                Return ResourceManager.GetString("SystemRecord_EditForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property T0Code() As String
            Get
                Return ResourceManager.GetString("T0Code", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property T1Code() As String
            Get
                Return ResourceManager.GetString("T1Code", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property T2Code() As String
            Get
                Return ResourceManager.GetString("T2Code", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property T3Code() As String
            Get
                Return ResourceManager.GetString("T3Code", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property T4Code() As String
            Get
                Return ResourceManager.GetString("T4Code", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property T5Code() As String
            Get
                Return ResourceManager.GetString("T5Code", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Table() As String
            Get
                Return ResourceManager.GetString("Table", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TableDescription() As String
            Get
                Return ResourceManager.GetString("TableDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TabName() As String
            Get
                Return ResourceManager.GetString("TabName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TabularView() As String
            Get
                Return ResourceManager.GetString("TabularView", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TakeFromShift() As String
            Get
                Return ResourceManager.GetString("TakeFromShift", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Taken() As String
            Get
                Return ResourceManager.GetString("Taken", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TakenThisMonth() As String
            Get
                Return ResourceManager.GetString("TakenThisMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TakenVacations() As String
            Get
                Return ResourceManager.GetString("TakenVacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TargetPerEmployeeH() As String
            Get
                Return ResourceManager.GetString("TargetPerEmployeeH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TargetsPerEmployee() As String
            Get
                Return ResourceManager.GetString("TargetsPerEmployee", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Taxable() As String
            Get
                Return ResourceManager.GetString("Taxable", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TaxableIncome() As String
            Get
                Return ResourceManager.GetString("TaxableIncome", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TaxableIncomeBeforeExemptions() As String
            Get
                Return ResourceManager.GetString("TaxableIncomeBeforeExemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TaxCalculation() As String
            Get
                Return ResourceManager.GetString("TaxCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TaxExemption() As String
            Get
                Return ResourceManager.GetString("TaxExemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TaxPercent() As String
            Get
                Return ResourceManager.GetString("TaxPercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TaxRoundingDecimals() As String
            Get
                Return ResourceManager.GetString("TaxRoundingDecimals", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TaxSlice() As String
            Get
                Return ResourceManager.GetString("TaxSlice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TaxSliceDetails() As String
            Get
                Return ResourceManager.GetString("TaxSliceDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TCode() As String
            Get
                Return ResourceManager.GetString("TCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TCodes() As String
            Get
                Return ResourceManager.GetString("TCodes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TCodeSource() As String
            Get
                Return ResourceManager.GetString("TCodeSource", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Template() As String
            Get
                Return ResourceManager.GetString("Template", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TemplateMessageDetails() As String
            Get
                Return ResourceManager.GetString("TemplateMessageDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TemplateName() As String
            Get
                Return ResourceManager.GetString("TemplateName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TemplateNameAlternate() As String
            Get
                Return ResourceManager.GetString("TemplateNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TemplateReportIndex() As String
            Get
                Return ResourceManager.GetString("TemplateReportIndex", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TemplateSubjectDetails() As String
            Get
                Return ResourceManager.GetString("TemplateSubjectDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminalNumber() As String
            Get
                Return ResourceManager.GetString("TerminalNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Terminate() As String
            Get
                Return ResourceManager.GetString("Terminate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Terminated() As String
            Get
                Return ResourceManager.GetString("Terminated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminatedEmployees() As String
            Get
                Return ResourceManager.GetString("TerminatedEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminatedEmployees_() As String
            Get
                Return ResourceManager.GetString("TerminatedEmployees_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminatedEmployees1() As String
            Get
                Return ResourceManager.GetString("TerminatedEmployees1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminatedEmployeesInTheMonth() As String
            Get
                Return ResourceManager.GetString("TerminatedEmployeesInTheMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminatedEmployeesWithNoCalculation() As String
            Get
                Return ResourceManager.GetString("TerminatedEmployeesWithNoCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationBankBranchCode() As String
            Get
                Return ResourceManager.GetString("TerminationBankBranchCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationCalculationDate() As String
            Get
                Return ResourceManager.GetString("TerminationCalculationDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationDate() As String
            Get
                Return ResourceManager.GetString("TerminationDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationDateReport() As String
            Get
                Return ResourceManager.GetString("TerminationDateReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationDetails() As String
            Get
                Return ResourceManager.GetString("TerminationDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationNotes() As String
            Get
                Return ResourceManager.GetString("TerminationNotes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationPaymentBalance() As String
            Get
                Return ResourceManager.GetString("TerminationPaymentBalance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationReason() As String
            Get
                Return ResourceManager.GetString("TerminationReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationReasonCode() As String
            Get
                Return ResourceManager.GetString("TerminationReasonCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationReasonDetails() As String
            Get
                Return ResourceManager.GetString("TerminationReasonDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationReasonName() As String
            Get
                Return ResourceManager.GetString("TerminationReasonName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationReasonReport() As String
            Get
                Return ResourceManager.GetString("TerminationReasonReport", resourceCulture)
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

        Friend Shared ReadOnly Property Terms() As String
            Get
                Return ResourceManager.GetString("Terms", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Themaximumdigitsis0andmaximumdecimaldigits1() As String
            Get
                Return ResourceManager.GetString("Themaximumdigitsis0andmaximumdecimaldigits1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Themaximumlengthofstringis0character() As String
            Get
                Return ResourceManager.GetString("Themaximumlengthofstringis0character", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TheOperationCompleteSuccessfully() As String
            Get
                Return ResourceManager.GetString("TheOperationCompleteSuccessfully", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Theoperationdonesuccessfuly() As String
            Get
                Return ResourceManager.GetString("Theoperationdonesuccessfuly", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TheProperty() As String
            Get
                Return ResourceManager.GetString("TheProperty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Thevaluemustbepositiveinteger() As String
            Get
                Return ResourceManager.GetString("Thevaluemustbepositiveinteger", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThirdName() As String
            Get
                Return ResourceManager.GetString("ThirdName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Thisbreakoverlapswithotherbreak() As String
            Get
                Return ResourceManager.GetString("Thisbreakoverlapswithotherbreak", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisMonth() As String
            Get
                Return ResourceManager.GetString("ThisMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisoperationwilloverwritetheexistingdataAreyousure() As String
            Get
                Return ResourceManager.GetString("ThisoperationwilloverwritetheexistingdataAreyousure", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ThisTransactionisirreversibleDoyouwanttocontinue() As String
            Get
                Return ResourceManager.GetString("ThisTransactionisirreversibleDoyouwanttocontinue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ticket() As String
            Get
                Return ResourceManager.GetString("Ticket", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketAccrual() As String
            Get
                Return ResourceManager.GetString("TicketAccrual", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketBalances() As String
            Get
                Return ResourceManager.GetString("TicketBalances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketClass() As String
            Get
                Return ResourceManager.GetString("TicketClass", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketClassCode() As String
            Get
                Return ResourceManager.GetString("TicketClassCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ticketclassdeatils() As String
            Get
                Return ResourceManager.GetString("Ticketclassdeatils", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ticketclassdetails() As String
            Get
                Return ResourceManager.GetString("ticketclassdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketClasses() As String
            Get
                Return ResourceManager.GetString("TicketClasses", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ticketclasss() As String
            Get
                Return ResourceManager.GetString("Ticketclasss", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketCost() As String
            Get
                Return ResourceManager.GetString("TicketCost", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketCosts() As String
            Get
                Return ResourceManager.GetString("TicketCosts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketCount() As String
            Get
                Return ResourceManager.GetString("TicketCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketDate() As String
            Get
                Return ResourceManager.GetString("TicketDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketDescription() As String
            Get
                Return ResourceManager.GetString("TicketDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ticketdetails() As String
            Get
                Return ResourceManager.GetString("Ticketdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketEntitlement() As String
            Get
                Return ResourceManager.GetString("TicketEntitlement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketEntitlementChange() As String
            Get
                Return ResourceManager.GetString("TicketEntitlementChange", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketOption() As String
            Get
                Return ResourceManager.GetString("TicketOption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketRequest() As String
            Get
                Return ResourceManager.GetString("TicketRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tickets() As String
            Get
                Return ResourceManager.GetString("Tickets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketSector() As String
            Get
                Return ResourceManager.GetString("TicketSector", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketSectorCode() As String
            Get
                Return ResourceManager.GetString("TicketSectorCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Ticketsectordeatils() As String
            Get
                Return ResourceManager.GetString("Ticketsectordeatils", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketSectors() As String
            Get
                Return ResourceManager.GetString("TicketSectors", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketStatement() As String
            Get
                Return ResourceManager.GetString("TicketStatement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketStatment() As String
            Get
                Return ResourceManager.GetString("TicketStatment", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TimeIn() As String
            Get
                Return ResourceManager.GetString("TimeIn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Timekeeping() As String
            Get
                Return ResourceManager.GetString("Timekeeping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TimeOut() As String
            Get
                Return ResourceManager.GetString("TimeOut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKCommonRecord() As String
            Get
                Return ResourceManager.GetString("TKCommonRecord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Tkdevicedetails() As String
            Get
                Return ResourceManager.GetString("Tkdevicedetails", resourceCulture)
            End Get
        End Property

    End Class
End Namespace
