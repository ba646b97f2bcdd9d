Option Strict On
Option Explicit On

Namespace My.Resources
    
    Partial Friend Class Lexicon
        
        Friend Shared ReadOnly Property Publicholidaydetails() As String
            Get
                Return ResourceManager.GetString("Publicholidaydetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PublicHolidays() As String
            Get
                Return ResourceManager.GetString("PublicHolidays", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PublicHolidayWorkedRequest() As String
            Get
                Return ResourceManager.GetString("PublicHolidayWorkedRequest", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PublicHolidayWorkRequest() As String
            Get
                Return ResourceManager.GetString("PublicHolidayWorkRequest", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Push() As String
            Get
                Return ResourceManager.GetString("Push", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Rank() As String
            Get
                Return ResourceManager.GetString("Rank", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RankStep() As String
            Get
                Return ResourceManager.GetString("RankStep", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Rate() As String
            Get
                Return ResourceManager.GetString("Rate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReadFromTKDailySheet() As String
            Get
                Return ResourceManager.GetString("ReadFromTKDailySheet", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReadFromTKRecordMsg() As String
            Get
                Return ResourceManager.GetString("ReadFromTKRecordMsg", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReadFromTKRecords() As String
            Get
                Return ResourceManager.GetString("ReadFromTKRecords", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Reason() As String
            Get
                Return ResourceManager.GetString("Reason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReasonDescription() As String
            Get
                Return ResourceManager.GetString("ReasonDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecalculateEmployeeCurrentBasicSalary() As String
            Get
                Return ResourceManager.GetString("RecalculateEmployeeCurrentBasicSalary", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecalculateEmployeeMedicalInsuranceShares() As String
            Get
                Return ResourceManager.GetString("RecalculateEmployeeMedicalInsuranceShares", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecalculateEmployeeSocialSecuritySalary() As String
            Get
                Return ResourceManager.GetString("RecalculateEmployeeSocialSecuritySalary", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecalculateEmployeeSocialSecurityShares() As String
            Get
                Return ResourceManager.GetString("RecalculateEmployeeSocialSecurityShares", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Recipient() As String
            Get
                Return ResourceManager.GetString("Recipient", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Recipient_() As String
            Get
                Return ResourceManager.GetString("Recipient_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecipientActor_Collection() As String
            Get
                Return ResourceManager.GetString("RecipientActor_Collection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecipientDesignation() As String
            Get
                Return ResourceManager.GetString("RecipientDesignation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecipientIndirectActor_Collection() As String
            Get
                Return ResourceManager.GetString("RecipientIndirectActor_Collection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecipientOccupation() As String
            Get
                Return ResourceManager.GetString("RecipientOccupation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecipientProperty() As String
            Get
                Return ResourceManager.GetString("RecipientProperty", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecipientPropertyCode() As String
            Get
                Return ResourceManager.GetString("RecipientPropertyCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecipientRecursiveLevel() As String
            Get
                Return ResourceManager.GetString("RecipientRecursiveLevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecipientRole() As String
            Get
                Return ResourceManager.GetString("RecipientRole", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecipientRole_Collection() As String
            Get
                Return ResourceManager.GetString("RecipientRole_Collection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Recognition() As String
            Get
                Return ResourceManager.GetString("Recognition", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecognitionDate() As String
            Get
                Return ResourceManager.GetString("RecognitionDate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecognitionDescription() As String
            Get
                Return ResourceManager.GetString("RecognitionDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecognitionDocument() As String
            Get
                Return ResourceManager.GetString("RecognitionDocument", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecognitionID() As String
            Get
                Return ResourceManager.GetString("RecognitionID", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecognitionNumber() As String
            Get
                Return ResourceManager.GetString("RecognitionNumber", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecognitionReason() As String
            Get
                Return ResourceManager.GetString("RecognitionReason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecognitionReasonCode() As String
            Get
                Return ResourceManager.GetString("RecognitionReasonCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecognitionReasonDetails() As String
            Get
                Return ResourceManager.GetString("RecognitionReasonDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecognitionReasonName() As String
            Get
                Return ResourceManager.GetString("RecognitionReasonName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecognitionReasons() As String
            Get
                Return ResourceManager.GetString("RecognitionReasons", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Recognitions() As String
            Get
                Return ResourceManager.GetString("Recognitions", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Record() As String
            Get
                Return ResourceManager.GetString("Record", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecordDescription() As String
            Get
                Return ResourceManager.GetString("RecordDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecordNumber() As String
            Get
                Return ResourceManager.GetString("RecordNumber", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecordOrder() As String
            Get
                Return ResourceManager.GetString("RecordOrder", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecordsCount() As String
            Get
                Return ResourceManager.GetString("RecordsCount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecordType() As String
            Get
                Return ResourceManager.GetString("RecordType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Recurring() As String
            Get
                Return ResourceManager.GetString("Recurring", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecursiveLevel() As String
            Get
                Return ResourceManager.GetString("RecursiveLevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Reference() As String
            Get
                Return ResourceManager.GetString("Reference", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReferenceNumber() As String
            Get
                Return ResourceManager.GetString("ReferenceNumber", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RefreshDuration() As String
            Get
                Return ResourceManager.GetString("RefreshDuration", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RefreshDurationInSec() As String
            Get
                Return ResourceManager.GetString("RefreshDurationInSec", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RegularDays() As String
            Get
                Return ResourceManager.GetString("RegularDays", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RegularDaysPerOffDay() As String
            Get
                Return ResourceManager.GetString("RegularDaysPerOffDay", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RegularHours() As String
            Get
                Return ResourceManager.GetString("RegularHours", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RegularOvertime() As String
            Get
                Return ResourceManager.GetString("RegularOvertime", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RegularPay() As String
            Get
                Return ResourceManager.GetString("RegularPay", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Rehire() As String
            Get
                Return ResourceManager.GetString("Rehire", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RehireEmployee() As String
            Get
                Return ResourceManager.GetString("RehireEmployee", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Relation() As String
            Get
                Return ResourceManager.GetString("Relation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReleaseHR() As String
            Get
                Return ResourceManager.GetString("ReleaseHR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReleaseTK() As String
            Get
                Return ResourceManager.GetString("ReleaseTK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Religion() As String
            Get
                Return ResourceManager.GetString("Religion", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReligionCode() As String
            Get
                Return ResourceManager.GetString("ReligionCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReligionDetails() As String
            Get
                Return ResourceManager.GetString("ReligionDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReligionName() As String
            Get
                Return ResourceManager.GetString("ReligionName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Religions() As String
            Get
                Return ResourceManager.GetString("Religions", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Remaining() As String
            Get
                Return ResourceManager.GetString("Remaining", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RemainingAmount() As String
            Get
                Return ResourceManager.GetString("RemainingAmount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RemainingAmountReport() As String
            Get
                Return ResourceManager.GetString("RemainingAmountReport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RemainingSalary() As String
            Get
                Return ResourceManager.GetString("RemainingSalary", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RememberMe() As String
            Get
                Return ResourceManager.GetString("RememberMe", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Remove() As String
            Get
                Return ResourceManager.GetString("Remove", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Removed() As String
            Get
                Return ResourceManager.GetString("Removed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RemovedEmployee() As String
            Get
                Return ResourceManager.GetString("RemovedEmployee", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RentMax() As String
            Get
                Return ResourceManager.GetString("RentMax", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RepeatEmployeeInAllRecords() As String
            Get
                Return ResourceManager.GetString("RepeatEmployeeInAllRecords", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RepeatEmployeesInAllRecords() As String
            Get
                Return ResourceManager.GetString("RepeatEmployeesInAllRecords", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportIndex() As String
            Get
                Return ResourceManager.GetString("ReportIndex", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportingTo() As String
            Get
                Return ResourceManager.GetString("ReportingTo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportLogoHeight_cm_() As String
            Get
                Return ResourceManager.GetString("ReportLogoHeight_cm_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportLogoPosition() As String
            Get
                Return ResourceManager.GetString("ReportLogoPosition", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportLogoWidth_cm_() As String
            Get
                Return ResourceManager.GetString("ReportLogoWidth_cm_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportName() As String
            Get
                Return ResourceManager.GetString("ReportName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportOption() As String
            Get
                Return ResourceManager.GetString("ReportOption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportParemeters() As String
            Get
                Return ResourceManager.GetString("ReportParemeters", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportSortingOption() As String
            Get
                Return ResourceManager.GetString("ReportSortingOption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportTemplate() As String
            Get
                Return ResourceManager.GetString("ReportTemplate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportTitlePosition() As String
            Get
                Return ResourceManager.GetString("ReportTitlePosition", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportType() As String
            Get
                Return ResourceManager.GetString("ReportType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property REQUESTCATEGORY() As String
            Get
                Return ResourceManager.GetString("REQUESTCATEGORY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestDetails() As String
            Get
                Return ResourceManager.GetString("RequestDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property REQUESTDURATION() As String
            Get
                Return ResourceManager.GetString("REQUESTDURATION", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestedBy() As String
            Get
                Return ResourceManager.GetString("RequestedBy", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestedByEmployee() As String
            Get
                Return ResourceManager.GetString("RequestedByEmployee", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestedByProperty() As String
            Get
                Return ResourceManager.GetString("RequestedByProperty", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestedCount() As String
            Get
                Return ResourceManager.GetString("RequestedCount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Requester() As String
            Get
                Return ResourceManager.GetString("Requester", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestID() As String
            Get
                Return ResourceManager.GetString("RequestID", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestInfo() As String
            Get
                Return ResourceManager.GetString("RequestInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestOverlapsWithOtherExistRequest() As String
            Get
                Return ResourceManager.GetString("RequestOverlapsWithOtherExistRequest", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestReminderInterval() As String
            Get
                Return ResourceManager.GetString("RequestReminderInterval", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestSignees() As String
            Get
                Return ResourceManager.GetString("RequestSignees", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestsPipeline() As String
            Get
                Return ResourceManager.GetString("RequestsPipeline", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestStandardDuration() As String
            Get
                Return ResourceManager.GetString("RequestStandardDuration", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestType() As String
            Get
                Return ResourceManager.GetString("RequestType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestTypeAlternate() As String
            Get
                Return ResourceManager.GetString("RequestTypeAlternate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestTypeName() As String
            Get
                Return ResourceManager.GetString("RequestTypeName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequestTypeNameAlternate() As String
            Get
                Return ResourceManager.GetString("RequestTypeNameAlternate", resourceCulture)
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
        
        Friend Shared ReadOnly Property RequiredField() As String
            Get
                Return ResourceManager.GetString("RequiredField", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequiredItem() As String
            Get
                Return ResourceManager.GetString("RequiredItem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequiresBOMapping() As String
            Get
                Return ResourceManager.GetString("RequiresBOMapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RequstDetails() As String
            Get
                Return ResourceManager.GetString("RequstDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Reserved() As String
            Get
                Return ResourceManager.GetString("Reserved", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReservedVacationsByMonth() As String
            Get
                Return ResourceManager.GetString("ReservedVacationsByMonth", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResidencyPermitExpDate() As String
            Get
                Return ResourceManager.GetString("ResidencyPermitExpDate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResidencyPermitNumber() As String
            Get
                Return ResourceManager.GetString("ResidencyPermitNumber", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RetrieveAttendenceRecords() As String
            Get
                Return ResourceManager.GetString("RetrieveAttendenceRecords", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReturnIncomeTax() As String
            Get
                Return ResourceManager.GetString("ReturnIncomeTax", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReturnSS() As String
            Get
                Return ResourceManager.GetString("ReturnSS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RevDir1() As String
            Get
                Return ResourceManager.GetString("RevDir1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RevDir2() As String
            Get
                Return ResourceManager.GetString("RevDir2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RevDir3() As String
            Get
                Return ResourceManager.GetString("RevDir3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Revenues() As String
            Get
                Return ResourceManager.GetString("Revenues", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RightPadding() As String
            Get
                Return ResourceManager.GetString("RightPadding", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Role() As String
            Get
                Return ResourceManager.GetString("Role", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RoleCollection() As String
            Get
                Return ResourceManager.GetString("RoleCollection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RoleDescription() As String
            Get
                Return ResourceManager.GetString("RoleDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Roledetails() As String
            Get
                Return ResourceManager.GetString("Roledetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RoleName() As String
            Get
                Return ResourceManager.GetString("RoleName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RoleProperties() As String
            Get
                Return ResourceManager.GetString("RoleProperties", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Roles() As String
            Get
                Return ResourceManager.GetString("Roles", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RoomCapacity() As String
            Get
                Return ResourceManager.GetString("RoomCapacity", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RoomFloor() As String
            Get
                Return ResourceManager.GetString("RoomFloor", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RoomNumber() As String
            Get
                Return ResourceManager.GetString("RoomNumber", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RoomType() As String
            Get
                Return ResourceManager.GetString("RoomType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RoundingDecimal() As String
            Get
                Return ResourceManager.GetString("RoundingDecimal", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RoundingDecimals() As String
            Get
                Return ResourceManager.GetString("RoundingDecimals", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Rule() As String
            Get
                Return ResourceManager.GetString("Rule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RuleCondition() As String
            Get
                Return ResourceManager.GetString("RuleCondition", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RuleName() As String
            Get
                Return ResourceManager.GetString("RuleName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RuleNo() As String
            Get
                Return ResourceManager.GetString("RuleNo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RuleNumber() As String
            Get
                Return ResourceManager.GetString("RuleNumber", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalariesByMonth() As String
            Get
                Return ResourceManager.GetString("SalariesByMonth", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Salary() As String
            Get
                Return ResourceManager.GetString("Salary", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryAdvanceRequest() As String
            Get
                Return ResourceManager.GetString("SalaryAdvanceRequest", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryAmount() As String
            Get
                Return ResourceManager.GetString("SalaryAmount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryBorder() As String
            Get
                Return ResourceManager.GetString("SalaryBorder", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryCalculationBasedOnMonthlyPayrollCalculation() As String
            Get
                Return ResourceManager.GetString("SalaryCalculationBasedOnMonthlyPayrollCalculation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryChange() As String
            Get
                Return ResourceManager.GetString("SalaryChange", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryChangesReport() As String
            Get
                Return ResourceManager.GetString("SalaryChangesReport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryCurrency() As String
            Get
                Return ResourceManager.GetString("SalaryCurrency", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryDetails() As String
            Get
                Return ResourceManager.GetString("SalaryDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryDistribution() As String
            Get
                Return ResourceManager.GetString("SalaryDistribution", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryExemptions() As String
            Get
                Return ResourceManager.GetString("SalaryExemptions", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryGroup() As String
            Get
                Return ResourceManager.GetString("SalaryGroup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryOption() As String
            Get
                Return ResourceManager.GetString("SalaryOption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryReview() As String
            Get
                Return ResourceManager.GetString("SalaryReview", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryRoundingDecimals() As String
            Get
                Return ResourceManager.GetString("SalaryRoundingDecimals", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalarySubject() As String
            Get
                Return ResourceManager.GetString("SalarySubject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryTransfer() As String
            Get
                Return ResourceManager.GetString("SalaryTransfer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryTransferRequest() As String
            Get
                Return ResourceManager.GetString("SalaryTransferRequest", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalaryTransfers() As String
            Get
                Return ResourceManager.GetString("SalaryTransfers", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Salutation() As String
            Get
                Return ResourceManager.GetString("Salutation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalutationCode() As String
            Get
                Return ResourceManager.GetString("SalutationCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalutationDetails() As String
            Get
                Return ResourceManager.GetString("SalutationDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SalutationName() As String
            Get
                Return ResourceManager.GetString("SalutationName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Salutations() As String
            Get
                Return ResourceManager.GetString("Salutations", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Save() As String
            Get
                Return ResourceManager.GetString("Save", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SaveAsDraft() As String
            Get
                Return ResourceManager.GetString("SaveAsDraft", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SaveChanges() As String
            Get
                Return ResourceManager.GetString("SaveChanges", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCAmount() As String
            Get
                Return ResourceManager.GetString("SCAmount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SchemahavethesameID() As String
            Get
                Return ResourceManager.GetString("SchemahavethesameID", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SchoolMaxCount() As String
            Get
                Return ResourceManager.GetString("SchoolMaxCount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SchoolType() As String
            Get
                Return ResourceManager.GetString("SchoolType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SchoolTypeCode() As String
            Get
                Return ResourceManager.GetString("SchoolTypeCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SchoolTypeDetails() As String
            Get
                Return ResourceManager.GetString("SchoolTypeDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SchoolTypeName() As String
            Get
                Return ResourceManager.GetString("SchoolTypeName", resourceCulture)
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
        
        Friend Shared ReadOnly Property Scoutersetup() As String
            Get
                Return ResourceManager.GetString("Scoutersetup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCPoint() As String
            Get
                Return ResourceManager.GetString("SCPoint", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Scpointruledetails() As String
            Get
                Return ResourceManager.GetString("Scpointruledetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Scpointrules() As String
            Get
                Return ResourceManager.GetString("Scpointrules", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCPoints() As String
            Get
                Return ResourceManager.GetString("SCPoints", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCPointsReport() As String
            Get
                Return ResourceManager.GetString("SCPointsReport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCRate() As String
            Get
                Return ResourceManager.GetString("SCRate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SearchName() As String
            Get
                Return ResourceManager.GetString("SearchName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SecondName() As String
            Get
                Return ResourceManager.GetString("SecondName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SecondOffday() As String
            Get
                Return ResourceManager.GetString("SecondOffday", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Section() As String
            Get
                Return ResourceManager.GetString("Section", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Sector() As String
            Get
                Return ResourceManager.GetString("Sector", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Sectoralreadyselected() As String
            Get
                Return ResourceManager.GetString("Sectoralreadyselected", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SectorCode() As String
            Get
                Return ResourceManager.GetString("SectorCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SectorName() As String
            Get
                Return ResourceManager.GetString("SectorName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SecurityPermitDdate() As String
            Get
                Return ResourceManager.GetString("SecurityPermitDdate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SecurityPermitNumber() As String
            Get
                Return ResourceManager.GetString("SecurityPermitNumber", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Select_() As String
            Get
                Return ResourceManager.GetString("Select_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelectAllAdminUnits() As String
            Get
                Return ResourceManager.GetString("SelectAllAdminUnits", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelectAllBanckBranches() As String
            Get
                Return ResourceManager.GetString("SelectAllBanckBranches", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelectAllBankBranches() As String
            Get
                Return ResourceManager.GetString("SelectAllBankBranches", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelectAllowance() As String
            Get
                Return ResourceManager.GetString("SelectAllowance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelectAllowanceAmountToAdd() As String
            Get
                Return ResourceManager.GetString("SelectAllowanceAmountToAdd", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelectAllowanceTypeToAdd() As String
            Get
                Return ResourceManager.GetString("SelectAllowanceTypeToAdd", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelectBackupfolder() As String
            Get
                Return ResourceManager.GetString("SelectBackupfolder", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SendBack() As String
            Get
                Return ResourceManager.GetString("SendBack", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SendBackRequest() As String
            Get
                Return ResourceManager.GetString("SendBackRequest", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SendBackTo() As String
            Get
                Return ResourceManager.GetString("SendBackTo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SendToBank() As String
            Get
                Return ResourceManager.GetString("SendToBank", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Serial() As String
            Get
                Return ResourceManager.GetString("Serial", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ServiceCharge() As String
            Get
                Return ResourceManager.GetString("ServiceCharge", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ServiceChargeAmount() As String
            Get
                Return ResourceManager.GetString("ServiceChargeAmount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ServiceChargeChange() As String
            Get
                Return ResourceManager.GetString("ServiceChargeChange", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ServiceChargeDailyRate() As String
            Get
                Return ResourceManager.GetString("ServiceChargeDailyRate", resourceCulture)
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
        
        Friend Shared ReadOnly Property ServiceChargePoints() As String
            Get
                Return ResourceManager.GetString("ServiceChargePoints", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ServiceChargeType() As String
            Get
                Return ResourceManager.GetString("ServiceChargeType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ServiceChargeValue() As String
            Get
                Return ResourceManager.GetString("ServiceChargeValue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ServiceDays() As String
            Get
                Return ResourceManager.GetString("ServiceDays", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ServiceYears() As String
            Get
                Return ResourceManager.GetString("ServiceYears", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ServiceYearsByCorporateStartDate() As String
            Get
                Return ResourceManager.GetString("ServiceYearsByCorporateStartDate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ServiceYearsType() As String
            Get
                Return ResourceManager.GetString("ServiceYearsType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Setup() As String
            Get
                Return ResourceManager.GetString("Setup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SharedRules() As String
            Get
                Return ResourceManager.GetString("SharedRules", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SharedTypes() As String
            Get
                Return ResourceManager.GetString("SharedTypes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShareMax() As String
            Get
                Return ResourceManager.GetString("ShareMax", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShareRule() As String
            Get
                Return ResourceManager.GetString("ShareRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShareType() As String
            Get
                Return ResourceManager.GetString("ShareType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShareTypeCode() As String
            Get
                Return ResourceManager.GetString("ShareTypeCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShareTypeName() As String
            Get
                Return ResourceManager.GetString("ShareTypeName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShareTypeNameAlternate() As String
            Get
                Return ResourceManager.GetString("ShareTypeNameAlternate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Shift() As String
            Get
                Return ResourceManager.GetString("Shift", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShiftCode() As String
            Get
                Return ResourceManager.GetString("ShiftCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShiftEndTime() As String
            Get
                Return ResourceManager.GetString("ShiftEndTime", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShiftHours() As String
            Get
                Return ResourceManager.GetString("ShiftHours", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShiftMode() As String
            Get
                Return ResourceManager.GetString("ShiftMode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShiftModeCode() As String
            Get
                Return ResourceManager.GetString("ShiftModeCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShiftName() As String
            Get
                Return ResourceManager.GetString("ShiftName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Shifts() As String
            Get
                Return ResourceManager.GetString("Shifts", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Shiftstarttime() As String
            Get
                Return ResourceManager.GetString("Shiftstarttime", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShiftSymbol() As String
            Get
                Return ResourceManager.GetString("ShiftSymbol", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
