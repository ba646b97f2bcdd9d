Namespace My.Resources

    Partial Friend Class Lexicon

        Friend Shared ReadOnly Property VoucherDifference() As String
            Get
                Return ResourceManager.GetString("VoucherDifference", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VoucherType() As String
            Get
                Return ResourceManager.GetString("VoucherType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VoucherTypeCode() As String
            Get
                Return ResourceManager.GetString("VoucherTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VoucherTypes() As String
            Get
                Return ResourceManager.GetString("VoucherTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VouchType() As String
            Get
                Return ResourceManager.GetString("VouchType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WagesReceivable() As String
            Get
                Return ResourceManager.GetString("WagesReceivable", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningDate() As String
            Get
                Return ResourceManager.GetString("WarningDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningDescription() As String
            Get
                Return ResourceManager.GetString("WarningDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningDocument() As String
            Get
                Return ResourceManager.GetString("WarningDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningID() As String
            Get
                Return ResourceManager.GetString("WarningID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningNumber() As String
            Get
                Return ResourceManager.GetString("WarningNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningReason() As String
            Get
                Return ResourceManager.GetString("WarningReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningReasonCode() As String
            Get
                Return ResourceManager.GetString("WarningReasonCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningReasonDetails() As String
            Get
                Return ResourceManager.GetString("WarningReasonDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningReasonName() As String
            Get
                Return ResourceManager.GetString("WarningReasonName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningReasons() As String
            Get
                Return ResourceManager.GetString("WarningReasons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningRequest() As String
            Get
                Return ResourceManager.GetString("WarningRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Warnings() As String
            Get
                Return ResourceManager.GetString("Warnings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningType() As String
            Get
                Return ResourceManager.GetString("WarningType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningTypeCode() As String
            Get
                Return ResourceManager.GetString("WarningTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningTypeDetails() As String
            Get
                Return ResourceManager.GetString("WarningTypeDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningTypeName() As String
            Get
                Return ResourceManager.GetString("WarningTypeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningTypes() As String
            Get
                Return ResourceManager.GetString("WarningTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarniongDate() As String
            Get
                Return ResourceManager.GetString("WarniongDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Warrnings() As String
            Get
                Return ResourceManager.GetString("Warrnings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WeekDay() As String
            Get
                Return ResourceManager.GetString("WeekDay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WeekendDay() As String
            Get
                Return ResourceManager.GetString("WeekendDay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WeekendDay1() As String
            Get
                Return ResourceManager.GetString("WeekendDay1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WeekendDay2() As String
            Get
                Return ResourceManager.GetString("WeekendDay2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WeeklyWorkingHours() As String
            Get
                Return ResourceManager.GetString("WeeklyWorkingHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Wfemailtemplatedetails() As String
            Get
                Return ResourceManager.GetString("Wfemailtemplatedetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property wfemailtemplateruledetails() As String
            Get
                Return ResourceManager.GetString("wfemailtemplateruledetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Wfemailtemplaterules() As String
            Get
                Return ResourceManager.GetString("Wfemailtemplaterules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property wfemailtemplates() As String
            Get
                Return ResourceManager.GetString("wfemailtemplates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Wfrequestactors() As String
            Get
                Return ResourceManager.GetString("Wfrequestactors", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Wfrequestindirectactors() As String
            Get
                Return ResourceManager.GetString("Wfrequestindirectactors", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFRequestTypeDetails() As String
            Get
                Return ResourceManager.GetString("WFRequestTypeDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WithAdvanceSalary() As String
            Get
                Return ResourceManager.GetString("WithAdvanceSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WithBalance() As String
            Get
                Return ResourceManager.GetString("WithBalance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WithdrawRequest() As String
            Get
                Return ResourceManager.GetString("WithdrawRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WithoutVacations() As String
            Get
                Return ResourceManager.GetString("WithoutVacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WithSchedule() As String
            Get
                Return ResourceManager.GetString("WithSchedule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WithVacations() As String
            Get
                Return ResourceManager.GetString("WithVacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Work_Hours() As String
            Get
                Return ResourceManager.GetString("Work_Hours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkflowDetails() As String
            Get
                Return ResourceManager.GetString("WorkflowDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkFlowRequestsForPosting() As String
            Get
                Return ResourceManager.GetString("WorkFlowRequestsForPosting", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Working() As String
            Get
                Return ResourceManager.GetString("Working", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkingDays() As String
            Get
                Return ResourceManager.GetString("WorkingDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkingHours() As String
            Get
                Return ResourceManager.GetString("WorkingHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkPermit() As String
            Get
                Return ResourceManager.GetString("WorkPermit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkPermitCode() As String
            Get
                Return ResourceManager.GetString("WorkPermitCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkPermitDetails() As String
            Get
                Return ResourceManager.GetString("WorkPermitDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkPermitExpDate() As String
            Get
                Return ResourceManager.GetString("WorkPermitExpDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkPermitName() As String
            Get
                Return ResourceManager.GetString("WorkPermitName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkPermitNumber() As String
            Get
                Return ResourceManager.GetString("WorkPermitNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkPermits() As String
            Get
                Return ResourceManager.GetString("WorkPermits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Year() As String
            Get
                Return ResourceManager.GetString("Year", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YearlyEntitlement() As String
            Get
                Return ResourceManager.GetString("YearlyEntitlement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YearlyHouseRent() As String
            Get
                Return ResourceManager.GetString("YearlyHouseRent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YearlyIncomeTax() As String
            Get
                Return ResourceManager.GetString("YearlyIncomeTax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Yes() As String
            Get
                Return ResourceManager.GetString("Yes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouAreDeleting() As String
            Get
                Return ResourceManager.GetString("YouAreDeleting", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Youaredeletingadminunits() As String
            Get
                Return ResourceManager.GetString("Youaredeletingadminunits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouAreDeletingN() As String
            Get
                Return ResourceManager.GetString("YouAreDeletingN", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouAreDeletingSignatures() As String
            Get
                Return ResourceManager.GetString("YouAreDeletingSignatures", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouAreDiscarding() As String
            Get
                Return ResourceManager.GetString("YouAreDiscarding", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNAdminUnitLevels_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNAdminUnitLevels_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNAgeGroups_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNAgeGroups_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNAllowances_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNAllowances_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNBOAccounts_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNBOAccounts_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNBOAllowanceMappings_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNBOAllowanceMappings_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNBODeductionMappings_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNBODeductionMappings_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNBODueSalaryMappings_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNBODueSalaryMappings_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNBOIndemnityMappings_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNBOIndemnityMappings_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNBonusSalaryRules_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNBonusSalaryRules_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNBOStatisticMappings_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNBOStatisticMappings_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNBOTCodeSetups_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNBOTCodeSetups_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNBOTicketMappings_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNBOTicketMappings_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNBOVacationTypeMappings_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNBOVacationTypeMappings_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNBOVoucherTypeSetups_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNBOVoucherTypeSetups_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNContractTypes_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNContractTypes_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNCostItems_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNCostItems_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNCourseStates_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNCourseStates_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNCustodyItems_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNCustodyItems_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNCustomeDataSources_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNCustomeDataSources_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNCustomReportComputedFields_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNCustomReportComputedFields_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNCustomReports_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNCustomReports_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNDeductions_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNDeductions_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNDegrees_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNDegrees_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEmailRules_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEmailRules_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEmployeeMovements_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEmployeeMovements_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEmployeePrepayments_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEmployeePrepayments_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEmployeeRecognitionss_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEmployeeRecognitionss_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEmployees_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEmployees_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEmployeeSuspensions_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEmployeeSuspensions_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEmployeeSuspensionss_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEmployeeSuspensionss_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEmployeeTicketViews_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEmployeeTicketViews_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEmployeeTypes_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEmployeeTypes_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEmployeeVacationEntitys_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEmployeeVacationEntitys_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEmployeeWarningss_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEmployeeWarningss_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEmploymentCheckLists_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEmploymentCheckLists_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEventRuleNotifications_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEventRuleNotifications_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEventRules_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEventRules_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNEventTypes_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNEventTypes_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNFunds_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNFunds_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNGradeLevels_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNGradeLevels_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNGrades_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNGrades_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNHealthStates_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNHealthStates_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNHirePoints_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNHirePoints_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNHireSources_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNHireSources_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNIncomeTaxExemptionTypes_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNIncomeTaxExemptionTypes_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNIncomeTaxFamilyExemptions_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNIncomeTaxFamilyExemptions_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNIncomeTaxPersonalExemptions_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNIncomeTaxPersonalExemptions_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNIncomeTaxRules_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNIncomeTaxRules_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNIncomeTaxSalaryExemptions_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNIncomeTaxSalaryExemptions_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNIncomeTaxSlices_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNIncomeTaxSlices_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNIncomeTaxSpecialExemptions_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNIncomeTaxSpecialExemptions_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNIndemnityRules_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNIndemnityRules_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNLanguages_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNLanguages_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNLeaveTypes_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNLeaveTypes_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNLines_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNLines_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNLoans_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNLoans_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNLoanTypes_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNLoanTypes_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNMainDetailss_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNMainDetailss_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNMIClasss_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNMIClasss_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNMovementReasons_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNMovementReasons_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNNotificationRules_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNNotificationRules_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNOccupations_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNOccupations_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNOfficialDocumentTypes_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNOfficialDocumentTypes_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNOverallEvaluations_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNOverallEvaluations_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNPermissionGroups_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNPermissionGroups_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNPropertyAllowance_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNPropertyAllowance_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNPropertyAllowances_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNPropertyAllowances_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNPropertyCurrencys_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNPropertyCurrencys_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNPropertyDeduction_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNPropertyDeduction_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNPropertyDeductions_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNPropertyDeductions_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNPropertys_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNPropertys_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNPublicHolidays_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNPublicHolidays_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNRecognitionReasons_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNRecognitionReasons_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNReligions_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNReligions_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNRoles_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNRoles_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNSalutations_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNSalutations_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNSchoolTypes_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNSchoolTypes_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNSCPointRules_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNSCPointRules_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNSocialSecurityExemptions_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNSocialSecurityExemptions_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNSponsers_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNSponsers_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNSSShareRule_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNSSShareRule_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNSSShareRules_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNSSShareRules_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNSSShareType_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNSSShareType_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNSSShareTypes_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNSSShareTypes_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNStaffHousings_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNStaffHousings_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNTaxSlice_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNTaxSlice_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNTaxSlices_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNTaxSlices_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNTerminationReasons_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNTerminationReasons_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNTicketClasss_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNTicketClasss_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNTickets_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNTickets_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNTicketSectors_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNTicketSectors_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNTKDevices_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNTKDevices_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNTKInterfaces_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNTKInterfaces_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNTKLocations_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNTKLocations_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNTKRecords_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNTKRecords_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNTKShifts_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNTKShifts_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNTRCourss_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNTRCourss_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNTRInstitutes_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNTRInstitutes_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNTutors_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNTutors_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNUsers_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNUsers_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNVacations_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNVacations_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNVacationTypes_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNVacationTypes_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNWarningReasons_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNWarningReasons_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNWarningTypes_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNWarningTypes_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNWFEmailTemplateRules_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNWFEmailTemplateRules_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNWFEmailTemplates_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNWFEmailTemplates_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingNWFRequestTypes_() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingNWFRequestTypes_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingNWorkPermits_() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingNWorkPermits_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArepermanentlyDeletingX() As String
            Get
                Return ResourceManager.GetString("YouArepermanentlyDeletingX", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouArePermanentlyDeletingXAndItsDescendentNodes() As String
            Get
                Return ResourceManager.GetString("YouArePermanentlyDeletingXAndItsDescendentNodes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouMustDeclareTheSchedualedHoursForThisShift() As String
            Get
                Return ResourceManager.GetString("YouMustDeclareTheSchedualedHoursForThisShift", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YourLoginName() As String
            Get
                Return ResourceManager.GetString("YourLoginName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YourPassword() As String
            Get
                Return ResourceManager.GetString("YourPassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouWillApproveAllData_AreYouSure_() As String
            Get
                Return ResourceManager.GetString("YouWillApproveAllData_AreYouSure_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property YouWillCancelApproveAllData_AreYouSure_() As String
            Get
                Return ResourceManager.GetString("YouWillCancelApproveAllData_AreYouSure_", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
