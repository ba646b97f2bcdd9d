Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Friend Class Lexicon

        Friend Shared ReadOnly Property ExcludeFromAttendanceSheet_() As String
            Get
                Return ResourceManager.GetString("ExcludeFromAttendanceSheet_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExcludeOffDaysFromVacationDays() As String
            Get
                Return ResourceManager.GetString("ExcludeOffDaysFromVacationDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExcludeOffDaysFromWorkingDays() As String
            Get
                Return ResourceManager.GetString("ExcludeOffDaysFromWorkingDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExcludeTerminatedEmployees() As String
            Get
                Return ResourceManager.GetString("ExcludeTerminatedEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExcludeTerminatedEmployeesFromPayrollVoucher() As String
            Get
                Return ResourceManager.GetString("ExcludeTerminatedEmployeesFromPayrollVoucher", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExcludeTerminatedEmployeesUnderPorbation() As String
            Get
                Return ResourceManager.GetString("ExcludeTerminatedEmployeesUnderPorbation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Exclusions() As String
            Get
                Return ResourceManager.GetString("Exclusions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExemptedAllowances() As String
            Get
                Return ResourceManager.GetString("ExemptedAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExemptedFromIncomeTax() As String
            Get
                Return ResourceManager.GetString("ExemptedFromIncomeTax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExemptedFromSocialSecurity() As String
            Get
                Return ResourceManager.GetString("ExemptedFromSocialSecurity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Exemption() As String
            Get
                Return ResourceManager.GetString("Exemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExemptionAmount() As String
            Get
                Return ResourceManager.GetString("ExemptionAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExemptionPercent() As String
            Get
                Return ResourceManager.GetString("ExemptionPercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExemptionsBasedOnPaidDays() As String
            Get
                Return ResourceManager.GetString("ExemptionsBasedOnPaidDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExemptionTypes() As String
            Get
                Return ResourceManager.GetString("ExemptionTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExitDeviceNumber() As String
            Get
                Return ResourceManager.GetString("ExitDeviceNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExpectedBalances() As String
            Get
                Return ResourceManager.GetString("ExpectedBalances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Expense() As String
            Get
                Return ResourceManager.GetString("Expense", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExpiryDate() As String
            Get
                Return ResourceManager.GetString("ExpiryDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExpiryDateRequired() As String
            Get
                Return ResourceManager.GetString("ExpiryDateRequired", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Export() As String
            Get
                Return ResourceManager.GetString("Export", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportDelimiter() As String
            Get
                Return ResourceManager.GetString("ExportDelimiter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportEmployeePhotos() As String
            Get
                Return ResourceManager.GetString("ExportEmployeePhotos", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportRequest() As String
            Get
                Return ResourceManager.GetString("ExportRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExporttoExcel() As String
            Get
                Return ResourceManager.GetString("ExporttoExcel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExporttoPDF() As String
            Get
                Return ResourceManager.GetString("ExporttoPDF", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExporttoWord() As String
            Get
                Return ResourceManager.GetString("ExporttoWord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportVoucher() As String
            Get
                Return ResourceManager.GetString("ExportVoucher", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportvoucherInLocalCurrency() As String
            Get
                Return ResourceManager.GetString("ExportvoucherInLocalCurrency", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportWorkingHoursInPayrollVoucher() As String
            Get
                Return ResourceManager.GetString("ExportWorkingHoursInPayrollVoucher", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtendedHours() As String
            Get
                Return ResourceManager.GetString("ExtendedHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property External() As String
            Get
                Return ResourceManager.GetString("External", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExternalCourse() As String
            Get
                Return ResourceManager.GetString("ExternalCourse", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExternalInterfaceDetails() As String
            Get
                Return ResourceManager.GetString("ExternalInterfaceDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExternalRelocation() As String
            Get
                Return ResourceManager.GetString("ExternalRelocation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtraColumns() As String
            Get
                Return ResourceManager.GetString("ExtraColumns", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtraDays() As String
            Get
                Return ResourceManager.GetString("ExtraDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtraEntitlementsRules() As String
            Get
                Return ResourceManager.GetString("ExtraEntitlementsRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtraHourRate() As String
            Get
                Return ResourceManager.GetString("ExtraHourRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtraHours() As String
            Get
                Return ResourceManager.GetString("ExtraHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtraInfo() As String
            Get
                Return ResourceManager.GetString("ExtraInfo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtraInformation() As String
            Get
                Return ResourceManager.GetString("ExtraInformation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtraPay() As String
            Get
                Return ResourceManager.GetString("ExtraPay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtraRules() As String
            Get
                Return ResourceManager.GetString("ExtraRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FamilyBookExpDate() As String
            Get
                Return ResourceManager.GetString("FamilyBookExpDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FamilyBookNumber() As String
            Get
                Return ResourceManager.GetString("FamilyBookNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FamilyExemption() As String
            Get
                Return ResourceManager.GetString("FamilyExemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FamilyExemptions() As String
            Get
                Return ResourceManager.GetString("FamilyExemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FamilyName() As String
            Get
                Return ResourceManager.GetString("FamilyName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FeildName() As String
            Get
                Return ResourceManager.GetString("FeildName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FemaleAlertAge() As String
            Get
                Return ResourceManager.GetString("FemaleAlertAge", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Field() As String
            Get
                Return ResourceManager.GetString("Field", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FieldCode() As String
            Get
                Return ResourceManager.GetString("FieldCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FieldDisplayValue() As String
            Get
                Return ResourceManager.GetString("FieldDisplayValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FieldFormat() As String
            Get
                Return ResourceManager.GetString("FieldFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FieldInputMask() As String
            Get
                Return ResourceManager.GetString("FieldInputMask", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FieldIsRequired() As String
            Get
                Return ResourceManager.GetString("FieldIsRequired", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FieldName() As String
            Get
                Return ResourceManager.GetString("FieldName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FieldNameAlternate() As String
            Get
                Return ResourceManager.GetString("FieldNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FieldPosition() As String
            Get
                Return ResourceManager.GetString("FieldPosition", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FieldSize() As String
            Get
                Return ResourceManager.GetString("FieldSize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FieldValue() As String
            Get
                Return ResourceManager.GetString("FieldValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FileName() As String
            Get
                Return ResourceManager.GetString("FileName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FilePassword() As String
            Get
                Return ResourceManager.GetString("FilePassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FilePassword_EditForm() As String
            Get
                Return ResourceManager.GetString("FilePassword_EditForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FilePath() As String
            Get
                Return ResourceManager.GetString("FilePath", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FilePath_EditForm() As String
            Get
                Return ResourceManager.GetString("FilePath_EditForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FinalCopy() As String
            Get
                Return ResourceManager.GetString("FinalCopy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FirstDate() As String
            Get
                Return ResourceManager.GetString("FirstDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FirstInstallmentMonth() As String
            Get
                Return ResourceManager.GetString("FirstInstallmentMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FirstName() As String
            Get
                Return ResourceManager.GetString("FirstName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FirstOffday() As String
            Get
                Return ResourceManager.GetString("FirstOffday", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Firstrecord() As String
            Get
                Return ResourceManager.GetString("Firstrecord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Fixed() As String
            Get
                Return ResourceManager.GetString("Fixed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FixedAmount() As String
            Get
                Return ResourceManager.GetString("FixedAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FixedAmountAffectedByVacations() As String
            Get
                Return ResourceManager.GetString("FixedAmountAffectedByVacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FixedIncomeTax() As String
            Get
                Return ResourceManager.GetString("FixedIncomeTax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FixedIncomeTax1() As String
            Get
                Return ResourceManager.GetString("FixedIncomeTax1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FixedIncomeTaxAmount() As String
            Get
                Return ResourceManager.GetString("FixedIncomeTaxAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FixedIncomeTaxPercent() As String
            Get
                Return ResourceManager.GetString("FixedIncomeTaxPercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FixedIncomeTaxRecord() As String
            Get
                Return ResourceManager.GetString("FixedIncomeTaxRecord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FixedSCAmount() As String
            Get
                Return ResourceManager.GetString("FixedSCAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FixedSize() As String
            Get
                Return ResourceManager.GetString("FixedSize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FixedSize_EditForm() As String
            Get
                Return ResourceManager.GetString("FixedSize_EditForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Flag() As String
            Get
                Return ResourceManager.GetString("Flag", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FlagDescription() As String
            Get
                Return ResourceManager.GetString("FlagDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Flags() As String
            Get
                Return ResourceManager.GetString("Flags", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FlagValue() As String
            Get
                Return ResourceManager.GetString("FlagValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ForAccess() As String
            Get
                Return ResourceManager.GetString("ForAccess", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ForCafeteriaAccess() As String
            Get
                Return ResourceManager.GetString("ForCafeteriaAccess", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Foreigner() As String
            Get
                Return ResourceManager.GetString("Foreigner", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ForEntry() As String
            Get
                Return ResourceManager.GetString("ForEntry", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Format() As String
            Get
                Return ResourceManager.GetString("Format", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ForRuleNumber() As String
            Get
                Return ResourceManager.GetString("ForRuleNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ForTK() As String
            Get
                Return ResourceManager.GetString("ForTK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ForwardSignature() As String
            Get
                Return ResourceManager.GetString("ForwardSignature", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Freeze() As String
            Get
                Return ResourceManager.GetString("Freeze", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property From() As String
            Get
                Return ResourceManager.GetString("From", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FromDate() As String
            Get
                Return ResourceManager.GetString("FromDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FromMonth() As String
            Get
                Return ResourceManager.GetString("FromMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FromSalary() As String
            Get
                Return ResourceManager.GetString("FromSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FT() As String
            Get
                Return ResourceManager.GetString("FT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FTEReportbyEmployeeType() As String
            Get
                Return ResourceManager.GetString("FTEReportbyEmployeeType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FTEReportbyGrade() As String
            Get
                Return ResourceManager.GetString("FTEReportbyGrade", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FTEReportbyHour() As String
            Get
                Return ResourceManager.GetString("FTEReportbyHour", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FTEValue() As String
            Get
                Return ResourceManager.GetString("FTEValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FTPSite() As String
            Get
                Return ResourceManager.GetString("FTPSite", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FullName() As String
            Get
                Return ResourceManager.GetString("FullName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FullNames() As String
            Get
                Return ResourceManager.GetString("FullNames", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FullRecords_EditForm() As String
            Get
                Return ResourceManager.GetString("FullRecords_EditForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FullyCoveredByEmployee() As String
            Get
                Return ResourceManager.GetString("FullyCoveredByEmployee", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FullyCoveredByEmployer() As String
            Get
                Return ResourceManager.GetString("FullyCoveredByEmployer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FundCode() As String
            Get
                Return ResourceManager.GetString("FundCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Funddetails() As String
            Get
                Return ResourceManager.GetString("Funddetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FundMinimumDays() As String
            Get
                Return ResourceManager.GetString("FundMinimumDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FundMonths() As String
            Get
                Return ResourceManager.GetString("FundMonths", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FundName() As String
            Get
                Return ResourceManager.GetString("FundName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FundNameAlternate() As String
            Get
                Return ResourceManager.GetString("FundNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Funds() As String
            Get
                Return ResourceManager.GetString("Funds", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FutureTerminationDate() As String
            Get
                Return ResourceManager.GetString("FutureTerminationDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Genaral() As String
            Get
                Return ResourceManager.GetString("Genaral", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Gender() As String
            Get
                Return ResourceManager.GetString("Gender", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property General() As String
            Get
                Return ResourceManager.GetString("General", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GeneralExemption() As String
            Get
                Return ResourceManager.GetString("GeneralExemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GeneralExemptions() As String
            Get
                Return ResourceManager.GetString("GeneralExemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GenerateVouchersByEmployeeType() As String
            Get
                Return ResourceManager.GetString("GenerateVouchersByEmployeeType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Goals() As String
            Get
                Return ResourceManager.GetString("Goals", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GOSIEmployeeShare() As String
            Get
                Return ResourceManager.GetString("GOSIEmployeeShare", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GOSIEmployerShare() As String
            Get
                Return ResourceManager.GetString("GOSIEmployerShare", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GOSIEnrollmentDate() As String
            Get
                Return ResourceManager.GetString("GOSIEnrollmentDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GOSIMember() As String
            Get
                Return ResourceManager.GetString("GOSIMember", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GOSINumber() As String
            Get
                Return ResourceManager.GetString("GOSINumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GOSISalary() As String
            Get
                Return ResourceManager.GetString("GOSISalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Grade() As String
            Get
                Return ResourceManager.GetString("Grade", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeAlternateName() As String
            Get
                Return ResourceManager.GetString("GradeAlternateName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeChange() As String
            Get
                Return ResourceManager.GetString("GradeChange", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeCode() As String
            Get
                Return ResourceManager.GetString("GradeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeCollection() As String
            Get
                Return ResourceManager.GetString("GradeCollection", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeCollection_() As String
            Get
                Return ResourceManager.GetString("GradeCollection_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeDetails() As String
            Get
                Return ResourceManager.GetString("GradeDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeLevel() As String
            Get
                Return ResourceManager.GetString("GradeLevel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeLevelDetails() As String
            Get
                Return ResourceManager.GetString("GradeLevelDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeLevels() As String
            Get
                Return ResourceManager.GetString("GradeLevels", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeName() As String
            Get
                Return ResourceManager.GetString("GradeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeNameAlternate() As String
            Get
                Return ResourceManager.GetString("GradeNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Grades() As String
            Get
                Return ResourceManager.GetString("Grades", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradesCollectionConfirmationMsg() As String
            Get
                Return ResourceManager.GetString("GradesCollectionConfirmationMsg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GrandCount() As String
            Get
                Return ResourceManager.GetString("GrandCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GrandTotal() As String
            Get
                Return ResourceManager.GetString("GrandTotal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Gross() As String
            Get
                Return ResourceManager.GetString("Gross", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GrossSal() As String
            Get
                Return ResourceManager.GetString("GrossSal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GrossSal_() As String
            Get
                Return ResourceManager.GetString("GrossSal_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GrossSalary() As String
            Get
                Return ResourceManager.GetString("GrossSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Group() As String
            Get
                Return ResourceManager.GetString("Group", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GroupByDate() As String
            Get
                Return ResourceManager.GetString("GroupByDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GroupByOptions() As String
            Get
                Return ResourceManager.GetString("GroupByOptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GroupBySortingOptions() As String
            Get
                Return ResourceManager.GetString("GroupBySortingOptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GroupingOptions() As String
            Get
                Return ResourceManager.GetString("GroupingOptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Head() As String
            Get
                Return ResourceManager.GetString("Head", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HeadCount() As String
            Get
                Return ResourceManager.GetString("HeadCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HeadCountByAverageIncome() As String
            Get
                Return ResourceManager.GetString("HeadCountByAverageIncome", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HeadCountByMonth() As String
            Get
                Return ResourceManager.GetString("HeadCountByMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HeadCountByNationality() As String
            Get
                Return ResourceManager.GetString("HeadCountByNationality", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HeadProperty() As String
            Get
                Return ResourceManager.GetString("HeadProperty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HealthState() As String
            Get
                Return ResourceManager.GetString("HealthState", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HealthStateCode() As String
            Get
                Return ResourceManager.GetString("HealthStateCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HealthStateDetails() As String
            Get
                Return ResourceManager.GetString("HealthStateDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HealthStateName() As String
            Get
                Return ResourceManager.GetString("HealthStateName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HealthStates() As String
            Get
                Return ResourceManager.GetString("HealthStates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HealthStatus() As String
            Get
                Return ResourceManager.GetString("HealthStatus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HideGradeData() As String
            Get
                Return ResourceManager.GetString("HideGradeData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HideGridLines() As String
            Get
                Return ResourceManager.GetString("HideGridLines", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HideSalaries() As String
            Get
                Return ResourceManager.GetString("HideSalaries", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HideTerminatedEmployees() As String
            Get
                Return ResourceManager.GetString("HideTerminatedEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HideZeroColumns() As String
            Get
                Return ResourceManager.GetString("HideZeroColumns", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HideZeroRecords() As String
            Get
                Return ResourceManager.GetString("HideZeroRecords", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HierarchicalView() As String
            Get
                Return ResourceManager.GetString("HierarchicalView", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HijriDates() As String
            Get
                Return ResourceManager.GetString("HijriDates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Hired() As String
            Get
                Return ResourceManager.GetString("Hired", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HIREDATE() As String
            Get
                Return ResourceManager.GetString("HIREDATE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HirePoint() As String
            Get
                Return ResourceManager.GetString("HirePoint", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HirePointCode() As String
            Get
                Return ResourceManager.GetString("HirePointCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HirePointDetails() As String
            Get
                Return ResourceManager.GetString("HirePointDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HirePointName() As String
            Get
                Return ResourceManager.GetString("HirePointName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HirePoints() As String
            Get
                Return ResourceManager.GetString("HirePoints", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Hires() As String
            Get
                Return ResourceManager.GetString("Hires", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HireSource() As String
            Get
                Return ResourceManager.GetString("HireSource", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HireSourceCode() As String
            Get
                Return ResourceManager.GetString("HireSourceCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HireSourceDetails() As String
            Get
                Return ResourceManager.GetString("HireSourceDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HireSourceName() As String
            Get
                Return ResourceManager.GetString("HireSourceName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HireSources() As String
            Get
                Return ResourceManager.GetString("HireSources", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HomeAddress() As String
            Get
                Return ResourceManager.GetString("HomeAddress", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HomePhone() As String
            Get
                Return ResourceManager.GetString("HomePhone", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HourlyRate() As String
            Get
                Return ResourceManager.GetString("HourlyRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Hours() As String
            Get
                Return ResourceManager.GetString("Hours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HoursCount() As String
            Get
                Return ResourceManager.GetString("HoursCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HouseLoanInterest() As String
            Get
                Return ResourceManager.GetString("HouseLoanInterest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HouseRent() As String
            Get
                Return ResourceManager.GetString("HouseRent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HousingLoanInterestMax() As String
            Get
                Return ResourceManager.GetString("HousingLoanInterestMax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HRCommon() As String
            Get
                Return ResourceManager.GetString("HRCommon", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HREmployeeProfiles() As String
            Get
                Return ResourceManager.GetString("HREmployeeProfiles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HRParameters() As String
            Get
                Return ResourceManager.GetString("HRParameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HRRemarks() As String
            Get
                Return ResourceManager.GetString("HRRemarks", resourceCulture)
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

        Friend Shared ReadOnly Property IBAN() As String
            Get
                Return ResourceManager.GetString("IBAN", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IDExpDate() As String
            Get
                Return ResourceManager.GetString("IDExpDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IDNumber() As String
            Get
                Return ResourceManager.GetString("IDNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IgnorIndemnityMinimumServiceYears() As String
            Get
                Return ResourceManager.GetString("IgnorIndemnityMinimumServiceYears", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ImageType() As String
            Get
                Return ResourceManager.GetString("ImageType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Import() As String
            Get
                Return ResourceManager.GetString("Import", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ImportDelimiter_EditForm() As String
            Get
                Return ResourceManager.GetString("ImportDelimiter_EditForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Importfrompreviousyear() As String
            Get
                Return ResourceManager.GetString("Importfrompreviousyear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ImportPayrolSheet() As String
            Get
                Return ResourceManager.GetString("ImportPayrolSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ImportRequest() As String
            Get
                Return ResourceManager.GetString("ImportRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property In_() As String
            Get
                Return ResourceManager.GetString("In_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InActive() As String
            Get
                Return ResourceManager.GetString("InActive", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncludeArchived() As String
            Get
                Return ResourceManager.GetString("IncludeArchived", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncludedInSocialSecurity() As String
            Get
                Return ResourceManager.GetString("IncludedInSocialSecurity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncludedInSS() As String
            Get
                Return ResourceManager.GetString("IncludedInSS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncludeInActiveUsers() As String
            Get
                Return ResourceManager.GetString("IncludeInActiveUsers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncludeInBOVoucher() As String
            Get
                Return ResourceManager.GetString("IncludeInBOVoucher", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncludeInBOVoucher_() As String
            Get
                Return ResourceManager.GetString("IncludeInBOVoucher_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncludePostedMonth() As String
            Get
                Return ResourceManager.GetString("IncludePostedMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncludeTicketRequestInVacationRequest() As String
            Get
                Return ResourceManager.GetString("IncludeTicketRequestInVacationRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncludeUnApprovedVacations() As String
            Get
                Return ResourceManager.GetString("IncludeUnApprovedVacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTax() As String
            Get
                Return ResourceManager.GetString("IncomeTax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTax_() As String
            Get
                Return ResourceManager.GetString("IncomeTax_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxByPeriod() As String
            Get
                Return ResourceManager.GetString("IncomeTaxByPeriod", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxExemptionTypeDetails() As String
            Get
                Return ResourceManager.GetString("IncomeTaxExemptionTypeDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxExemptionTypes() As String
            Get
                Return ResourceManager.GetString("IncomeTaxExemptionTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxFamilyExemption() As String
            Get
                Return ResourceManager.GetString("IncomeTaxFamilyExemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxFamilyExemptionDetails() As String
            Get
                Return ResourceManager.GetString("IncomeTaxFamilyExemptionDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxNumber() As String
            Get
                Return ResourceManager.GetString("IncomeTaxNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxPersonalExemption() As String
            Get
                Return ResourceManager.GetString("IncomeTaxPersonalExemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxPersonalExemptionDetails() As String
            Get
                Return ResourceManager.GetString("IncomeTaxPersonalExemptionDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxRule() As String
            Get
                Return ResourceManager.GetString("IncomeTaxRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxRuleDetails() As String
            Get
                Return ResourceManager.GetString("IncomeTaxRuleDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxSalaryExemptions() As String
            Get
                Return ResourceManager.GetString("IncomeTaxSalaryExemptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxSalaryExemptionsDetails() As String
            Get
                Return ResourceManager.GetString("IncomeTaxSalaryExemptionsDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxSlice() As String
            Get
                Return ResourceManager.GetString("IncomeTaxSlice", resourceCulture)
            End Get
        End Property

    End Class
End Namespace
