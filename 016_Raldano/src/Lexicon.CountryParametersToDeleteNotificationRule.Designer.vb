Namespace My.Resources

    Partial Friend Class Lexicon

        Friend Shared ReadOnly Property CountryParameters() As String
            Get
                Return ResourceManager.GetString("CountryParameters", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CourseCode() As String
            Get
                Return ResourceManager.GetString("CourseCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CourseDocument() As String
            Get
                Return ResourceManager.GetString("CourseDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CourseName() As String
            Get
                Return ResourceManager.GetString("CourseName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CourseNameAlternate() As String
            Get
                Return ResourceManager.GetString("CourseNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CourseNomination() As String
            Get
                Return ResourceManager.GetString("CourseNomination", resourceCulture)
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

        Friend Shared ReadOnly Property Coursestatedetails() As String
            Get
                Return ResourceManager.GetString("Coursestatedetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Coursestates() As String
            Get
                Return ResourceManager.GetString("Coursestates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CourseStatus() As String
            Get
                Return ResourceManager.GetString("CourseStatus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CourseStatuses() As String
            Get
                Return ResourceManager.GetString("CourseStatuses", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CoverageDate() As String
            Get
                Return ResourceManager.GetString("CoverageDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CoveragePercent() As String
            Get
                Return ResourceManager.GetString("CoveragePercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CoverageRules() As String
            Get
                Return ResourceManager.GetString("CoverageRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CoveredByDentalInsurance() As String
            Get
                Return ResourceManager.GetString("CoveredByDentalInsurance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CoveredByLifeInsurance() As String
            Get
                Return ResourceManager.GetString("CoveredByLifeInsurance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CoveredByMedicalInsurance() As String
            Get
                Return ResourceManager.GetString("CoveredByMedicalInsurance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CoveredByOpticalInsurance() As String
            Get
                Return ResourceManager.GetString("CoveredByOpticalInsurance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CRAccountNumber() As String
            Get
                Return ResourceManager.GetString("CRAccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CRAmount() As String
            Get
                Return ResourceManager.GetString("CRAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Create() As String
            Get
                Return ResourceManager.GetString("Create", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CreateStartingMonth() As String
            Get
                Return ResourceManager.GetString("CreateStartingMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CreateVoucher() As String
            Get
                Return ResourceManager.GetString("CreateVoucher", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Credit() As String
            Get
                Return ResourceManager.GetString("Credit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Credit_() As String
            Get
                Return ResourceManager.GetString("Credit_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CreditAccount() As String
            Get
                Return ResourceManager.GetString("CreditAccount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CreditedAs() As String
            Get
                Return ResourceManager.GetString("CreditedAs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CreditFactor() As String
            Get
                Return ResourceManager.GetString("CreditFactor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CreditReport() As String
            Get
                Return ResourceManager.GetString("CreditReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Currencies() As String
            Get
                Return ResourceManager.GetString("Currencies", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Currency() As String
            Get
                Return ResourceManager.GetString("Currency", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrencyCode() As String
            Get
                Return ResourceManager.GetString("CurrencyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrencyDecimal() As String
            Get
                Return ResourceManager.GetString("CurrencyDecimal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrencyDecimals() As String
            Get
                Return ResourceManager.GetString("CurrencyDecimals", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrencyName() As String
            Get
                Return ResourceManager.GetString("CurrencyName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrencyNameAlternate() As String
            Get
                Return ResourceManager.GetString("CurrencyNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Current() As String
            Get
                Return ResourceManager.GetString("Current", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentAmount() As String
            Get
                Return ResourceManager.GetString("CurrentAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentBalance() As String
            Get
                Return ResourceManager.GetString("CurrentBalance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentBalance_() As String
            Get
                Return ResourceManager.GetString("CurrentBalance_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentBasicSalary() As String
            Get
                Return ResourceManager.GetString("CurrentBasicSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentDailyRate() As String
            Get
                Return ResourceManager.GetString("CurrentDailyRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentEmployee() As String
            Get
                Return ResourceManager.GetString("CurrentEmployee", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentEmployeeAllowances() As String
            Get
                Return ResourceManager.GetString("CurrentEmployeeAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentEmployees() As String
            Get
                Return ResourceManager.GetString("CurrentEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentEmployees_() As String
            Get
                Return ResourceManager.GetString("CurrentEmployees_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentHourlyRate() As String
            Get
                Return ResourceManager.GetString("CurrentHourlyRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentInaMonth() As String
            Get
                Return ResourceManager.GetString("CurrentInaMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentMonthBasic() As String
            Get
                Return ResourceManager.GetString("CurrentMonthBasic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentMonthBasicSalaryReport() As String
            Get
                Return ResourceManager.GetString("CurrentMonthBasicSalaryReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentMonthTotalBasicPay() As String
            Get
                Return ResourceManager.GetString("CurrentMonthTotalBasicPay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentMonthTotalNetPay() As String
            Get
                Return ResourceManager.GetString("CurrentMonthTotalNetPay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentSalary() As String
            Get
                Return ResourceManager.GetString("CurrentSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentStatus() As String
            Get
                Return ResourceManager.GetString("CurrentStatus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrentYear() As String
            Get
                Return ResourceManager.GetString("CurrentYear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustItemCode() As String
            Get
                Return ResourceManager.GetString("CustItemCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustItemName() As String
            Get
                Return ResourceManager.GetString("CustItemName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustItemNameAlternate() As String
            Get
                Return ResourceManager.GetString("CustItemNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Custodies() As String
            Get
                Return ResourceManager.GetString("Custodies", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Custody() As String
            Get
                Return ResourceManager.GetString("Custody", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustodyDate() As String
            Get
                Return ResourceManager.GetString("CustodyDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustodyDateReport() As String
            Get
                Return ResourceManager.GetString("CustodyDateReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustodyItem() As String
            Get
                Return ResourceManager.GetString("CustodyItem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustodyitemDetails() As String
            Get
                Return ResourceManager.GetString("CustodyitemDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustodyItems() As String
            Get
                Return ResourceManager.GetString("CustodyItems", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustodyName() As String
            Get
                Return ResourceManager.GetString("CustodyName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomeDataSourceDetails() As String
            Get
                Return ResourceManager.GetString("CustomeDataSourceDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomerContact() As String
            Get
                Return ResourceManager.GetString("CustomerContact", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomMOL() As String
            Get
                Return ResourceManager.GetString("CustomMOL", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomReportComputedFieldDetails() As String
            Get
                Return ResourceManager.GetString("CustomReportComputedFieldDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomReportComputedFields() As String
            Get
                Return ResourceManager.GetString("CustomReportComputedFields", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomReportDetails() As String
            Get
                Return ResourceManager.GetString("CustomReportDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomReports() As String
            Get
                Return ResourceManager.GetString("CustomReports", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomRequest() As String
            Get
                Return ResourceManager.GetString("CustomRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustomRequestReport() As String
            Get
                Return ResourceManager.GetString("CustomRequestReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Daily() As String
            Get
                Return ResourceManager.GetString("Daily", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DailyMealsLimit() As String
            Get
                Return ResourceManager.GetString("DailyMealsLimit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DailyRate() As String
            Get
                Return ResourceManager.GetString("DailyRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DailySubtractiveHours() As String
            Get
                Return ResourceManager.GetString("DailySubtractiveHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DatabaseBackupPath() As String
            Get
                Return ResourceManager.GetString("DatabaseBackupPath", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DatabaseLoginName() As String
            Get
                Return ResourceManager.GetString("DatabaseLoginName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DatabaseLoginPassword() As String
            Get
                Return ResourceManager.GetString("DatabaseLoginPassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DatabaseName() As String
            Get
                Return ResourceManager.GetString("DatabaseName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DatabaseServerName() As String
            Get
                Return ResourceManager.GetString("DatabaseServerName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DatabaseVarsion() As String
            Get
                Return ResourceManager.GetString("DatabaseVarsion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Date_() As String
            Get
                Return ResourceManager.GetString("Date_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DateFrom() As String
            Get
                Return ResourceManager.GetString("DateFrom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DateIn() As String
            Get
                Return ResourceManager.GetString("DateIn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DateLabel() As String
            Get
                Return ResourceManager.GetString("DateLabel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DateModeEnum() As String
            Get
                Return ResourceManager.GetString("DateModeEnum", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DateOfCoverage() As String
            Get
                Return ResourceManager.GetString("DateOfCoverage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DateOut() As String
            Get
                Return ResourceManager.GetString("DateOut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Dates() As String
            Get
                Return ResourceManager.GetString("Dates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DateTo() As String
            Get
                Return ResourceManager.GetString("DateTo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Days() As String
            Get
                Return ResourceManager.GetString("Days", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DBAccount() As String
            Get
                Return ResourceManager.GetString("DBAccount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DBAccountNumber() As String
            Get
                Return ResourceManager.GetString("DBAccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DBAmount() As String
            Get
                Return ResourceManager.GetString("DBAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Debit_() As String
            Get
                Return ResourceManager.GetString("Debit_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DebitAccount() As String
            Get
                Return ResourceManager.GetString("DebitAccount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DebitReport() As String
            Get
                Return ResourceManager.GetString("DebitReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Dedctionalreadyselected() As String
            Get
                Return ResourceManager.GetString("Dedctionalreadyselected", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductBonusSalaryIncomeTaxonMonthlyBasis() As String
            Get
                Return ResourceManager.GetString("DeductBonusSalaryIncomeTaxonMonthlyBasis", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductedDays() As String
            Get
                Return ResourceManager.GetString("DeductedDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductedHours() As String
            Get
                Return ResourceManager.GetString("DeductedHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductForEmployeesHiredAndTerminatedinSameMonth() As String
            Get
                Return ResourceManager.GetString("DeductForEmployeesHiredAndTerminatedinSameMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductForTerminatedEmployeeBeforeEndOfMonth() As String
            Get
                Return ResourceManager.GetString("DeductForTerminatedEmployeeBeforeEndOfMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductFromSalary() As String
            Get
                Return ResourceManager.GetString("DeductFromSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductFromTKHours() As String
            Get
                Return ResourceManager.GetString("DeductFromTKHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductIncomeTax() As String
            Get
                Return ResourceManager.GetString("DeductIncomeTax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deduction() As String
            Get
                Return ResourceManager.GetString("Deduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionBasedOnWorkingDays() As String
            Get
                Return ResourceManager.GetString("DeductionBasedOnWorkingDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionCode() As String
            Get
                Return ResourceManager.GetString("DeductionCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionCollection() As String
            Get
                Return ResourceManager.GetString("DeductionCollection", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionDetails() As String
            Get
                Return ResourceManager.GetString("DeductionDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionEmployerShares() As String
            Get
                Return ResourceManager.GetString("DeductionEmployerShares", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionIsPercentOfBasic() As String
            Get
                Return ResourceManager.GetString("DeductionIsPercentOfBasic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionMinimumDays() As String
            Get
                Return ResourceManager.GetString("DeductionMinimumDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionMinimumWorkingDays() As String
            Get
                Return ResourceManager.GetString("DeductionMinimumWorkingDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionName() As String
            Get
                Return ResourceManager.GetString("DeductionName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionNameAlternate() As String
            Get
                Return ResourceManager.GetString("DeductionNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deductions() As String
            Get
                Return ResourceManager.GetString("Deductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionsCollectionConfirmationMsg() As String
            Get
                Return ResourceManager.GetString("DeductionsCollectionConfirmationMsg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property deductionssheet() As String
            Get
                Return ResourceManager.GetString("deductionssheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionsSignificant() As String
            Get
                Return ResourceManager.GetString("DeductionsSignificant", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionType() As String
            Get
                Return ResourceManager.GetString("DeductionType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductOverEntitlementVacationBalance() As String
            Get
                Return ResourceManager.GetString("DeductOverEntitlementVacationBalance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultAnnualDays() As String
            Get
                Return ResourceManager.GetString("DefaultAnnualDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultBadgeFormat() As String
            Get
                Return ResourceManager.GetString("DefaultBadgeFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultDateOutToDateIn_EditForm() As String
            Get
                Return ResourceManager.GetString("DefaultDateOutToDateIn_EditForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultLanguage() As String
            Get
                Return ResourceManager.GetString("DefaultLanguage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultMealSlipFormat() As String
            Get
                Return ResourceManager.GetString("DefaultMealSlipFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultPageSize() As String
            Get
                Return ResourceManager.GetString("DefaultPageSize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultPayslipFormat() As String
            Get
                Return ResourceManager.GetString("DefaultPayslipFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultPayslipReport() As String
            Get
                Return ResourceManager.GetString("DefaultPayslipReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultProperty() As String
            Get
                Return ResourceManager.GetString("DefaultProperty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultRecognitionFormat() As String
            Get
                Return ResourceManager.GetString("DefaultRecognitionFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultRecognitionReport() As String
            Get
                Return ResourceManager.GetString("DefaultRecognitionReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultReportID() As String
            Get
                Return ResourceManager.GetString("DefaultReportID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultShift() As String
            Get
                Return ResourceManager.GetString("DefaultShift", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultShift_() As String
            Get
                Return ResourceManager.GetString("DefaultShift_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultTolerance() As String
            Get
                Return ResourceManager.GetString("DefaultTolerance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultUnit() As String
            Get
                Return ResourceManager.GetString("DefaultUnit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultVacationAdvancePaymentFormat() As String
            Get
                Return ResourceManager.GetString("DefaultVacationAdvancePaymentFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultVacationAdvancePaymentReport() As String
            Get
                Return ResourceManager.GetString("DefaultVacationAdvancePaymentReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultWarningFormat() As String
            Get
                Return ResourceManager.GetString("DefaultWarningFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultWarningReport() As String
            Get
                Return ResourceManager.GetString("DefaultWarningReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Degree() As String
            Get
                Return ResourceManager.GetString("Degree", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DegreeCode() As String
            Get
                Return ResourceManager.GetString("DegreeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DegreeDetails() As String
            Get
                Return ResourceManager.GetString("DegreeDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DegreeName() As String
            Get
                Return ResourceManager.GetString("DegreeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Degrees() As String
            Get
                Return ResourceManager.GetString("Degrees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DegreeYear() As String
            Get
                Return ResourceManager.GetString("DegreeYear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DegreeYearReport() As String
            Get
                Return ResourceManager.GetString("DegreeYearReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Delete() As String
            Get
                Return ResourceManager.GetString("Delete", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteAdminUnit() As String
            Get
                Return ResourceManager.GetString("DeleteAdminUnit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteAdminUnitLevel() As String
            Get
                Return ResourceManager.GetString("DeleteAdminUnitLevel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteAdminUnits() As String
            Get
                Return ResourceManager.GetString("DeleteAdminUnits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property deleteagegroup() As String
            Get
                Return ResourceManager.GetString("deleteagegroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteAgeGroups() As String
            Get
                Return ResourceManager.GetString("DeleteAgeGroups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property deleteallowance() As String
            Get
                Return ResourceManager.GetString("deleteallowance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteBank() As String
            Get
                Return ResourceManager.GetString("DeleteBank", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteBankBranch() As String
            Get
                Return ResourceManager.GetString("DeleteBankBranch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteboaccount() As String
            Get
                Return ResourceManager.GetString("Deleteboaccount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteboallowancemapping() As String
            Get
                Return ResourceManager.GetString("Deleteboallowancemapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletebodeductionmapping() As String
            Get
                Return ResourceManager.GetString("Deletebodeductionmapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteboduesalarymapping() As String
            Get
                Return ResourceManager.GetString("Deleteboduesalarymapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteboindemnitymapping() As String
            Get
                Return ResourceManager.GetString("Deleteboindemnitymapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property deletebonussalaryrule() As String
            Get
                Return ResourceManager.GetString("deletebonussalaryrule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletebostatisticmapping() As String
            Get
                Return ResourceManager.GetString("Deletebostatisticmapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletebotcodesetup() As String
            Get
                Return ResourceManager.GetString("Deletebotcodesetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteboticketmapping() As String
            Get
                Return ResourceManager.GetString("Deleteboticketmapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletebovacationtypemapping() As String
            Get
                Return ResourceManager.GetString("Deletebovacationtypemapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletebovouchertypesetup() As String
            Get
                Return ResourceManager.GetString("Deletebovouchertypesetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteCategories() As String
            Get
                Return ResourceManager.GetString("DeleteCategories", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteContractType() As String
            Get
                Return ResourceManager.GetString("DeleteContractType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteContractTypes() As String
            Get
                Return ResourceManager.GetString("DeleteContractTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletecostitem() As String
            Get
                Return ResourceManager.GetString("Deletecostitem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteCourse() As String
            Get
                Return ResourceManager.GetString("DeleteCourse", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteCourseBudgetRecord() As String
            Get
                Return ResourceManager.GetString("DeleteCourseBudgetRecord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletecoursestate() As String
            Get
                Return ResourceManager.GetString("Deletecoursestate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteCourseStatus() As String
            Get
                Return ResourceManager.GetString("DeleteCourseStatus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteCurrencies() As String
            Get
                Return ResourceManager.GetString("DeleteCurrencies", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletecustodyitem() As String
            Get
                Return ResourceManager.GetString("Deletecustodyitem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteCustodyItems() As String
            Get
                Return ResourceManager.GetString("DeleteCustodyItems", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletecustomedatasource() As String
            Get
                Return ResourceManager.GetString("Deletecustomedatasource", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteCustomReport() As String
            Get
                Return ResourceManager.GetString("DeleteCustomReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteCustomReportComputedField() As String
            Get
                Return ResourceManager.GetString("DeleteCustomReportComputedField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletededuction() As String
            Get
                Return ResourceManager.GetString("Deletededuction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteDegree() As String
            Get
                Return ResourceManager.GetString("DeleteDegree", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteDegrees() As String
            Get
                Return ResourceManager.GetString("DeleteDegrees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteemailrule() As String
            Get
                Return ResourceManager.GetString("Deleteemailrule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteEmployee() As String
            Get
                Return ResourceManager.GetString("DeleteEmployee", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteemployeemovement() As String
            Get
                Return ResourceManager.GetString("Deleteemployeemovement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteEmployeeRecognitions() As String
            Get
                Return ResourceManager.GetString("DeleteEmployeeRecognitions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteEmployeeSuspension() As String
            Get
                Return ResourceManager.GetString("DeleteEmployeeSuspension", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property deleteemployeesuspensions() As String
            Get
                Return ResourceManager.GetString("deleteemployeesuspensions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteEmployeeTicketView() As String
            Get
                Return ResourceManager.GetString("DeleteEmployeeTicketView", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteemployeetype() As String
            Get
                Return ResourceManager.GetString("Deleteemployeetype", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteEmployeeTypes() As String
            Get
                Return ResourceManager.GetString("DeleteEmployeeTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteEmployeeVacationEntity() As String
            Get
                Return ResourceManager.GetString("DeleteEmployeeVacationEntity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteEmployeeVacations() As String
            Get
                Return ResourceManager.GetString("DeleteEmployeeVacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteEmployeeWarnings() As String
            Get
                Return ResourceManager.GetString("DeleteEmployeeWarnings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteemploymentchecklist() As String
            Get
                Return ResourceManager.GetString("Deleteemploymentchecklist", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteEventRule() As String
            Get
                Return ResourceManager.GetString("DeleteEventRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteEventRuleNotification() As String
            Get
                Return ResourceManager.GetString("DeleteEventRuleNotification", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteeventtype() As String
            Get
                Return ResourceManager.GetString("Deleteeventtype", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteFrom() As String
            Get
                Return ResourceManager.GetString("DeleteFrom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteGrade() As String
            Get
                Return ResourceManager.GetString("DeleteGrade", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteGradeLevel() As String
            Get
                Return ResourceManager.GetString("DeleteGradeLevel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteGradeLevels() As String
            Get
                Return ResourceManager.GetString("DeleteGradeLevels", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteGrades() As String
            Get
                Return ResourceManager.GetString("DeleteGrades", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteHealthState() As String
            Get
                Return ResourceManager.GetString("DeleteHealthState", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteHealthStatus() As String
            Get
                Return ResourceManager.GetString("DeleteHealthStatus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteHirePoint() As String
            Get
                Return ResourceManager.GetString("DeleteHirePoint", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteHirePoints() As String
            Get
                Return ResourceManager.GetString("DeleteHirePoints", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteHireSource() As String
            Get
                Return ResourceManager.GetString("DeleteHireSource", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteHireSources() As String
            Get
                Return ResourceManager.GetString("DeleteHireSources", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteincometaxpersonalexemption() As String
            Get
                Return ResourceManager.GetString("Deleteincometaxpersonalexemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteincometaxsalaryexemption() As String
            Get
                Return ResourceManager.GetString("Deleteincometaxsalaryexemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteincometaxspecialexemption() As String
            Get
                Return ResourceManager.GetString("Deleteincometaxspecialexemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property deleteindemnityrule() As String
            Get
                Return ResourceManager.GetString("deleteindemnityrule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletelanguage() As String
            Get
                Return ResourceManager.GetString("Deletelanguage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteLanguages() As String
            Get
                Return ResourceManager.GetString("DeleteLanguages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteleavetype() As String
            Get
                Return ResourceManager.GetString("Deleteleavetype", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletelinedetail() As String
            Get
                Return ResourceManager.GetString("Deletelinedetail", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteloan() As String
            Get
                Return ResourceManager.GetString("Deleteloan", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletemaindetails() As String
            Get
                Return ResourceManager.GetString("Deletemaindetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteMedicalInsuranceClasses() As String
            Get
                Return ResourceManager.GetString("DeleteMedicalInsuranceClasses", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletemiclass() As String
            Get
                Return ResourceManager.GetString("Deletemiclass", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteMovementReason() As String
            Get
                Return ResourceManager.GetString("DeleteMovementReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteNotificationRule() As String
            Get
                Return ResourceManager.GetString("DeleteNotificationRule", resourceCulture)
            End Get
        End Property

    End Class

End Namespace
