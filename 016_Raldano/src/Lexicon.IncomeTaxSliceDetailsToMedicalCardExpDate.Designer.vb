Namespace My.Resources

    Partial Friend Class Lexicon

        Friend Shared ReadOnly Property IncomeTaxSliceDetails() As String
            Get
                Return ResourceManager.GetString("IncomeTaxSliceDetails", resourceCulture)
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

        Friend Shared ReadOnly Property IncomeTaxSpecialExemptionsDetails() As String
            Get
                Return ResourceManager.GetString("IncomeTaxSpecialExemptionsDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Increase_() As String
            Get
                Return ResourceManager.GetString("Increase_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncreaseAmount() As String
            Get
                Return ResourceManager.GetString("IncreaseAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncreaseDate() As String
            Get
                Return ResourceManager.GetString("IncreaseDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncreaseForGroupOfEmployees() As String
            Get
                Return ResourceManager.GetString("IncreaseForGroupOfEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncreasePercent() As String
            Get
                Return ResourceManager.GetString("IncreasePercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncrementalMonthlyIncomeTax() As String
            Get
                Return ResourceManager.GetString("IncrementalMonthlyIncomeTax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndemnityAccrualDaysPerYear() As String
            Get
                Return ResourceManager.GetString("IndemnityAccrualDaysPerYear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndemnityDaysPerYear() As String
            Get
                Return ResourceManager.GetString("IndemnityDaysPerYear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndemnityMonthDays() As String
            Get
                Return ResourceManager.GetString("IndemnityMonthDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndemnityMonthDaysByEmployeePayrollDays() As String
            Get
                Return ResourceManager.GetString("IndemnityMonthDaysByEmployeePayrollDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Indemnitypreviousunpaiddays() As String
            Get
                Return ResourceManager.GetString("Indemnitypreviousunpaiddays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Indemnityruledetails() As String
            Get
                Return ResourceManager.GetString("Indemnityruledetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndemnityStartDate() As String
            Get
                Return ResourceManager.GetString("IndemnityStartDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndemnityStartDateAffectsIndemnitySlicesOnly() As String
            Get
                Return ResourceManager.GetString("IndemnityStartDateAffectsIndemnitySlicesOnly", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Index_() As String
            Get
                Return ResourceManager.GetString("Index_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Indicator() As String
            Get
                Return ResourceManager.GetString("Indicator", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndirectActor() As String
            Get
                Return ResourceManager.GetString("IndirectActor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndirectActorCollection() As String
            Get
                Return ResourceManager.GetString("IndirectActorCollection", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndirectActorConfirmationMsg() As String
            Get
                Return ResourceManager.GetString("IndirectActorConfirmationMsg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IndirectActorID() As String
            Get
                Return ResourceManager.GetString("IndirectActorID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfantTicket() As String
            Get
                Return ResourceManager.GetString("InfantTicket", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InfantTickets() As String
            Get
                Return ResourceManager.GetString("InfantTickets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InformDate() As String
            Get
                Return ResourceManager.GetString("InformDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InkideAllowances() As String
            Get
                Return ResourceManager.GetString("InkideAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Inkind() As String
            Get
                Return ResourceManager.GetString("Inkind", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InkindAllowance() As String
            Get
                Return ResourceManager.GetString("InkindAllowance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InLieuVacationType() As String
            Get
                Return ResourceManager.GetString("InLieuVacationType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InputMask() As String
            Get
                Return ResourceManager.GetString("InputMask", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property inputmaskdetails() As String
            Get
                Return ResourceManager.GetString("inputmaskdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Inputmasks() As String
            Get
                Return ResourceManager.GetString("Inputmasks", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InRecordCode_EditForm() As String
            Get
                Return ResourceManager.GetString("InRecordCode_EditForm", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InstallmentAmount() As String
            Get
                Return ResourceManager.GetString("InstallmentAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InstallmentDate() As String
            Get
                Return ResourceManager.GetString("InstallmentDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InstallmentPayrollMonth() As String
            Get
                Return ResourceManager.GetString("InstallmentPayrollMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Institute() As String
            Get
                Return ResourceManager.GetString("Institute", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Institutes() As String
            Get
                Return ResourceManager.GetString("Institutes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Interface_() As String
            Get
                Return ResourceManager.GetString("Interface_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InterfaceCode() As String
            Get
                Return ResourceManager.GetString("InterfaceCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InterfaceName() As String
            Get
                Return ResourceManager.GetString("InterfaceName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InterfaceNameAlternate() As String
            Get
                Return ResourceManager.GetString("InterfaceNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InterfaceTypeCode() As String
            Get
                Return ResourceManager.GetString("InterfaceTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Internal() As String
            Get
                Return ResourceManager.GetString("Internal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InternalRelocation() As String
            Get
                Return ResourceManager.GetString("InternalRelocation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidAdvanceAmountValue() As String
            Get
                Return ResourceManager.GetString("InvalidAdvanceAmountValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidAmountValues() As String
            Get
                Return ResourceManager.GetString("InvalidAmountValues", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidCostValue() As String
            Get
                Return ResourceManager.GetString("InvalidCostValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidCurrentPassword() As String
            Get
                Return ResourceManager.GetString("InvalidCurrentPassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidIncreaseAmount() As String
            Get
                Return ResourceManager.GetString("InvalidIncreaseAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidIncreaseDate() As String
            Get
                Return ResourceManager.GetString("InvalidIncreaseDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidItemCodeValue() As String
            Get
                Return ResourceManager.GetString("InvalidItemCodeValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidMaximumExemptionAmount() As String
            Get
                Return ResourceManager.GetString("InvalidMaximumExemptionAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Invalidnumber() As String
            Get
                Return ResourceManager.GetString("Invalidnumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidOTHoursValue() As String
            Get
                Return ResourceManager.GetString("InvalidOTHoursValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidOTHourValue() As String
            Get
                Return ResourceManager.GetString("InvalidOTHourValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidOTRateValue() As String
            Get
                Return ResourceManager.GetString("InvalidOTRateValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidTotalPayValue() As String
            Get
                Return ResourceManager.GetString("InvalidTotalPayValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InvalidValue() As String
            Get
                Return ResourceManager.GetString("InvalidValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Invol() As String
            Get
                Return ResourceManager.GetString("Invol", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Invol_() As String
            Get
                Return ResourceManager.GetString("Invol_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IPAddress() As String
            Get
                Return ResourceManager.GetString("IPAddress", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IsEmployee() As String
            Get
                Return ResourceManager.GetString("IsEmployee", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IsExemptedFromIncomeTax() As String
            Get
                Return ResourceManager.GetString("IsExemptedFromIncomeTax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IsLeave() As String
            Get
                Return ResourceManager.GetString("IsLeave", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IsPaidVacation() As String
            Get
                Return ResourceManager.GetString("IsPaidVacation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IsStudent() As String
            Get
                Return ResourceManager.GetString("IsStudent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IssueDate() As String
            Get
                Return ResourceManager.GetString("IssueDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IssuedBy() As String
            Get
                Return ResourceManager.GetString("IssuedBy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IssuedTickets() As String
            Get
                Return ResourceManager.GetString("IssuedTickets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IssuePalce() As String
            Get
                Return ResourceManager.GetString("IssuePalce", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IssuePlace() As String
            Get
                Return ResourceManager.GetString("IssuePlace", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ItemCode() As String
            Get
                Return ResourceManager.GetString("ItemCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ItemName() As String
            Get
                Return ResourceManager.GetString("ItemName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ItemType() As String
            Get
                Return ResourceManager.GetString("ItemType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property JobDetails() As String
            Get
                Return ResourceManager.GetString("JobDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property JobType() As String
            Get
                Return ResourceManager.GetString("JobType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Joiners() As String
            Get
                Return ResourceManager.GetString("Joiners", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property JournalVoucherbyAccount() As String
            Get
                Return ResourceManager.GetString("JournalVoucherbyAccount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property JournalVoucherByAcount() As String
            Get
                Return ResourceManager.GetString("JournalVoucherByAcount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property KeyHumanResourcesStatistics() As String
            Get
                Return ResourceManager.GetString("KeyHumanResourcesStatistics", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property KRANumber() As String
            Get
                Return ResourceManager.GetString("KRANumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LandscapeMasterPageReport() As String
            Get
                Return ResourceManager.GetString("LandscapeMasterPageReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Language() As String
            Get
                Return ResourceManager.GetString("Language", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LanguageCode() As String
            Get
                Return ResourceManager.GetString("LanguageCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LanguageDetails() As String
            Get
                Return ResourceManager.GetString("LanguageDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LanguageName() As String
            Get
                Return ResourceManager.GetString("LanguageName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Languages() As String
            Get
                Return ResourceManager.GetString("Languages", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastDate() As String
            Get
                Return ResourceManager.GetString("LastDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastIncrease() As String
            Get
                Return ResourceManager.GetString("LastIncrease", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastIncreaseDate() As String
            Get
                Return ResourceManager.GetString("LastIncreaseDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastJVBy() As String
            Get
                Return ResourceManager.GetString("LastJVBy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastJVDate() As String
            Get
                Return ResourceManager.GetString("LastJVDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastLoginDate() As String
            Get
                Return ResourceManager.GetString("LastLoginDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastModifiedBy() As String
            Get
                Return ResourceManager.GetString("LastModifiedBy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastModifiedOn() As String
            Get
                Return ResourceManager.GetString("LastModifiedOn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastMonth() As String
            Get
                Return ResourceManager.GetString("LastMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastMonthBasic() As String
            Get
                Return ResourceManager.GetString("LastMonthBasic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastMonthBasicSalaryReport() As String
            Get
                Return ResourceManager.GetString("LastMonthBasicSalaryReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Lastrecord() As String
            Get
                Return ResourceManager.GetString("Lastrecord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastSalaryIncrease_() As String
            Get
                Return ResourceManager.GetString("LastSalaryIncrease_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastSalaryIncreaseAmount() As String
            Get
                Return ResourceManager.GetString("LastSalaryIncreaseAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastSalaryReviewDate() As String
            Get
                Return ResourceManager.GetString("LastSalaryReviewDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastTrialBy() As String
            Get
                Return ResourceManager.GetString("LastTrialBy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastTrialDate() As String
            Get
                Return ResourceManager.GetString("LastTrialDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LastYear() As String
            Get
                Return ResourceManager.GetString("LastYear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LateArrivalHours() As String
            Get
                Return ResourceManager.GetString("LateArrivalHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LateArrivals() As String
            Get
                Return ResourceManager.GetString("LateArrivals", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LateDepartures() As String
            Get
                Return ResourceManager.GetString("LateDepartures", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Leave() As String
            Get
                Return ResourceManager.GetString("Leave", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveDeductions() As String
            Get
                Return ResourceManager.GetString("LeaveDeductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveKey() As String
            Get
                Return ResourceManager.GetString("LeaveKey", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveKeys() As String
            Get
                Return ResourceManager.GetString("LeaveKeys", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveName() As String
            Get
                Return ResourceManager.GetString("LeaveName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveName_() As String
            Get
                Return ResourceManager.GetString("LeaveName_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveNameAlternate() As String
            Get
                Return ResourceManager.GetString("LeaveNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Leavers() As String
            Get
                Return ResourceManager.GetString("Leavers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaversReport() As String
            Get
                Return ResourceManager.GetString("LeaversReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Leaves() As String
            Get
                Return ResourceManager.GetString("Leaves", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveType() As String
            Get
                Return ResourceManager.GetString("LeaveType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Leavetypedetails() As String
            Get
                Return ResourceManager.GetString("Leavetypedetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveTypeName() As String
            Get
                Return ResourceManager.GetString("LeaveTypeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Leavetypes() As String
            Get
                Return ResourceManager.GetString("Leavetypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Less_PaidinAdvance() As String
            Get
                Return ResourceManager.GetString("Less_PaidinAdvance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Level() As String
            Get
                Return ResourceManager.GetString("Level", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Level1() As String
            Get
                Return ResourceManager.GetString("Level1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Level2() As String
            Get
                Return ResourceManager.GetString("Level2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Level3() As String
            Get
                Return ResourceManager.GetString("Level3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LevelCode() As String
            Get
                Return ResourceManager.GetString("LevelCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LevelName() As String
            Get
                Return ResourceManager.GetString("LevelName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LevelNameAlternate() As String
            Get
                Return ResourceManager.GetString("LevelNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LevelNumber() As String
            Get
                Return ResourceManager.GetString("LevelNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LevelStartDate() As String
            Get
                Return ResourceManager.GetString("LevelStartDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LexiconText() As String
            Get
                Return ResourceManager.GetString("LexiconText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LicensedTo_() As String
            Get
                Return ResourceManager.GetString("LicensedTo_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LifeInsurance() As String
            Get
                Return ResourceManager.GetString("LifeInsurance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LifeInsuranceCoverage() As String
            Get
                Return ResourceManager.GetString("LifeInsuranceCoverage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LifeInsuranceCoverageAmount() As String
            Get
                Return ResourceManager.GetString("LifeInsuranceCoverageAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LifeInsurancePolicyNumber() As String
            Get
                Return ResourceManager.GetString("LifeInsurancePolicyNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LimitTo() As String
            Get
                Return ResourceManager.GetString("LimitTo", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LimitToDomain() As String
            Get
                Return ResourceManager.GetString("LimitToDomain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Linedetaildetails() As String
            Get
                Return ResourceManager.GetString("Linedetaildetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LinePosition() As String
            Get
                Return ResourceManager.GetString("LinePosition", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LineType() As String
            Get
                Return ResourceManager.GetString("LineType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Link() As String
            Get
                Return ResourceManager.GetString("Link", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Loan() As String
            Get
                Return ResourceManager.GetString("Loan", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanAmount() As String
            Get
                Return ResourceManager.GetString("LoanAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanAmountMustNotExceedThisAmount() As String
            Get
                Return ResourceManager.GetString("LoanAmountMustNotExceedThisAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanAmountReport() As String
            Get
                Return ResourceManager.GetString("LoanAmountReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Loandetails() As String
            Get
                Return ResourceManager.GetString("Loandetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanInstalments() As String
            Get
                Return ResourceManager.GetString("LoanInstalments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanRequest() As String
            Get
                Return ResourceManager.GetString("LoanRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanSalaryMultiplier() As String
            Get
                Return ResourceManager.GetString("LoanSalaryMultiplier", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanSchedualer() As String
            Get
                Return ResourceManager.GetString("LoanSchedualer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanStatus() As String
            Get
                Return ResourceManager.GetString("LoanStatus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanType() As String
            Get
                Return ResourceManager.GetString("LoanType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Loantypedetails() As String
            Get
                Return ResourceManager.GetString("Loantypedetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanTypeID() As String
            Get
                Return ResourceManager.GetString("LoanTypeID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanTypeName() As String
            Get
                Return ResourceManager.GetString("LoanTypeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanTypeNameAlternate() As String
            Get
                Return ResourceManager.GetString("LoanTypeNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LocalCurrency() As String
            Get
                Return ResourceManager.GetString("LocalCurrency", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LocationAutoPostTimes() As String
            Get
                Return ResourceManager.GetString("LocationAutoPostTimes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LocationDetails() As String
            Get
                Return ResourceManager.GetString("LocationDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LocationName() As String
            Get
                Return ResourceManager.GetString("LocationName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LocationNameAlternate() As String
            Get
                Return ResourceManager.GetString("LocationNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LocationProperties() As String
            Get
                Return ResourceManager.GetString("LocationProperties", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LockerCombination() As String
            Get
                Return ResourceManager.GetString("LockerCombination", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LockerNumber() As String
            Get
                Return ResourceManager.GetString("LockerNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LockOpenTime() As String
            Get
                Return ResourceManager.GetString("LockOpenTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LogDate() As String
            Get
                Return ResourceManager.GetString("LogDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoggedIn() As String
            Get
                Return ResourceManager.GetString("LoggedIn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoggedOut() As String
            Get
                Return ResourceManager.GetString("LoggedOut", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoginEmployeeNameReport() As String
            Get
                Return ResourceManager.GetString("LoginEmployeeNameReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoginEmployeeNumberReport() As String
            Get
                Return ResourceManager.GetString("LoginEmployeeNumberReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoginName() As String
            Get
                Return ResourceManager.GetString("LoginName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoginPassword() As String
            Get
                Return ResourceManager.GetString("LoginPassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Logs() As String
            Get
                Return ResourceManager.GetString("Logs", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LogTime() As String
            Get
                Return ResourceManager.GetString("LogTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Lost() As String
            Get
                Return ResourceManager.GetString("Lost", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MailAccountName() As String
            Get
                Return ResourceManager.GetString("MailAccountName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MailHostName() As String
            Get
                Return ResourceManager.GetString("MailHostName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MailPassword() As String
            Get
                Return ResourceManager.GetString("MailPassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MailProfileName() As String
            Get
                Return ResourceManager.GetString("MailProfileName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MailSenderDisplayName() As String
            Get
                Return ResourceManager.GetString("MailSenderDisplayName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MailServiceRetries() As String
            Get
                Return ResourceManager.GetString("MailServiceRetries", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MailServiceTimer() As String
            Get
                Return ResourceManager.GetString("MailServiceTimer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MailSMSservice() As String
            Get
                Return ResourceManager.GetString("MailSMSservice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MailUserName() As String
            Get
                Return ResourceManager.GetString("MailUserName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Main() As String
            Get
                Return ResourceManager.GetString("Main", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Mainbankdetails() As String
            Get
                Return ResourceManager.GetString("Mainbankdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MainDetails() As String
            Get
                Return ResourceManager.GetString("MainDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MainDetails_() As String
            Get
                Return ResourceManager.GetString("MainDetails_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Maindetailsdetails() As String
            Get
                Return ResourceManager.GetString("Maindetailsdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Maindetailss() As String
            Get
                Return ResourceManager.GetString("Maindetailss", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Mains() As String
            Get
                Return ResourceManager.GetString("Mains", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaleAlertAge() As String
            Get
                Return ResourceManager.GetString("MaleAlertAge", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ManageCollections() As String
            Get
                Return ResourceManager.GetString("ManageCollections", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Manning() As String
            Get
                Return ResourceManager.GetString("Manning", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ManningBreakdown() As String
            Get
                Return ResourceManager.GetString("ManningBreakdown", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ManualAttendanceRecordsOnly() As String
            Get
                Return ResourceManager.GetString("ManualAttendanceRecordsOnly", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MappingErrors() As String
            Get
                Return ResourceManager.GetString("MappingErrors", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaritalState() As String
            Get
                Return ResourceManager.GetString("MaritalState", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaritalState_() As String
            Get
                Return ResourceManager.GetString("MaritalState_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaritalStatus() As String
            Get
                Return ResourceManager.GetString("MaritalStatus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MasterCurrency() As String
            Get
                Return ResourceManager.GetString("MasterCurrency", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MasterIPAddress() As String
            Get
                Return ResourceManager.GetString("MasterIPAddress", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MasterIPPortNumber() As String
            Get
                Return ResourceManager.GetString("MasterIPPortNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxAge() As String
            Get
                Return ResourceManager.GetString("MaxAge", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxAllowedAmount() As String
            Get
                Return ResourceManager.GetString("MaxAllowedAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxAmount() As String
            Get
                Return ResourceManager.GetString("MaxAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxAmountPerMonth() As String
            Get
                Return ResourceManager.GetString("MaxAmountPerMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxCount() As String
            Get
                Return ResourceManager.GetString("MaxCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumAccrualYears() As String
            Get
                Return ResourceManager.GetString("MaximumAccrualYears", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumAdminUnitLevel() As String
            Get
                Return ResourceManager.GetString("MaximumAdminUnitLevel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumAge() As String
            Get
                Return ResourceManager.GetString("MaximumAge", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumCount() As String
            Get
                Return ResourceManager.GetString("MaximumCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumExemptionAmount() As String
            Get
                Return ResourceManager.GetString("MaximumExemptionAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumOverdraft() As String
            Get
                Return ResourceManager.GetString("MaximumOverdraft", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumPay() As String
            Get
                Return ResourceManager.GetString("MaximumPay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumPaymentInMonths() As String
            Get
                Return ResourceManager.GetString("MaximumPaymentInMonths", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumSalary() As String
            Get
                Return ResourceManager.GetString("MaximumSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumSocialSecurityExemptionAmount() As String
            Get
                Return ResourceManager.GetString("MaximumSocialSecurityExemptionAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumSocialSecurityExemptionPercent() As String
            Get
                Return ResourceManager.GetString("MaximumSocialSecurityExemptionPercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumSSSalary() As String
            Get
                Return ResourceManager.GetString("MaximumSSSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumTaxExemptionAmount() As String
            Get
                Return ResourceManager.GetString("MaximumTaxExemptionAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumTaxExemptionPercent() As String
            Get
                Return ResourceManager.GetString("MaximumTaxExemptionPercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxMedicalFormsPerYear() As String
            Get
                Return ResourceManager.GetString("MaxMedicalFormsPerYear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxMonthlyLeaveHours() As String
            Get
                Return ResourceManager.GetString("MaxMonthlyLeaveHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MAXPAY() As String
            Get
                Return ResourceManager.GetString("MAXPAY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxSSAmount() As String
            Get
                Return ResourceManager.GetString("MaxSSAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxSSAmountIsPercentOfBasic() As String
            Get
                Return ResourceManager.GetString("MaxSSAmountIsPercentOfBasic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxSSAmountPerDependant() As String
            Get
                Return ResourceManager.GetString("MaxSSAmountPerDependant", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxSSDependantCount() As String
            Get
                Return ResourceManager.GetString("MaxSSDependantCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxTaxExemptionAmountPerDependant() As String
            Get
                Return ResourceManager.GetString("MaxTaxExemptionAmountPerDependant", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MealsAmount() As String
            Get
                Return ResourceManager.GetString("MealsAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Medical() As String
            Get
                Return ResourceManager.GetString("Medical", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MedicalCardExpDate() As String
            Get
                Return ResourceManager.GetString("MedicalCardExpDate", resourceCulture)
            End Get
        End Property

    End Class
End Namespace
