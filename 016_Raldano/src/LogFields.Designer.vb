Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class LogFields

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Bayan.Resources.LogFields", GetType(LogFields).Assembly)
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

        Friend Shared ReadOnly Property AccountName() As String
            Get
                Return ResourceManager.GetString("AccountName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AccountNameAlternate() As String
            Get
                Return ResourceManager.GetString("AccountNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AccountNumber() As String
            Get
                Return ResourceManager.GetString("AccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Accrued() As String
            Get
                Return ResourceManager.GetString("Accrued", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AccruedVacationOnOffDaysPaid() As String
            Get
                Return ResourceManager.GetString("AccruedVacationOnOffDaysPaid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AccrueOvertime() As String
            Get
                Return ResourceManager.GetString("AccrueOvertime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Active() As String
            Get
                Return ResourceManager.GetString("Active", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ActorID() As String
            Get
                Return ResourceManager.GetString("ActorID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ActualReturnDate() As String
            Get
                Return ResourceManager.GetString("ActualReturnDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AddedByTK() As String
            Get
                Return ResourceManager.GetString("AddedByTK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Address() As String
            Get
                Return ResourceManager.GetString("Address", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AddressAlternate() As String
            Get
                Return ResourceManager.GetString("AddressAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AddtoAttendanceHours() As String
            Get
                Return ResourceManager.GetString("AddtoAttendanceHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AddtoExtraHours() As String
            Get
                Return ResourceManager.GetString("AddtoExtraHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AdjustForSalaryOverpayment() As String
            Get
                Return ResourceManager.GetString("AdjustForSalaryOverpayment", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AdjustmentFlag() As String
            Get
                Return ResourceManager.GetString("AdjustmentFlag", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AdjustStartTimeToShiftStartTime() As String
            Get
                Return ResourceManager.GetString("AdjustStartTimeToShiftStartTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AdminUnitLevelNumber() As String
            Get
                Return ResourceManager.GetString("AdminUnitLevelNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AdvanceAmount() As String
            Get
                Return ResourceManager.GetString("AdvanceAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AdvanceMaximumDay() As String
            Get
                Return ResourceManager.GetString("AdvanceMaximumDay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AdvanceMaximumPercent() As String
            Get
                Return ResourceManager.GetString("AdvanceMaximumPercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AdvanceMaximumPercentWithLoans() As String
            Get
                Return ResourceManager.GetString("AdvanceMaximumPercentWithLoans", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AdvanceMinimumDay() As String
            Get
                Return ResourceManager.GetString("AdvanceMinimumDay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AffectsBenefits() As String
            Get
                Return ResourceManager.GetString("AffectsBenefits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AffectsDueSalary() As String
            Get
                Return ResourceManager.GetString("AffectsDueSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AffectsIndemnityCalculation() As String
            Get
                Return ResourceManager.GetString("AffectsIndemnityCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AffectsOTCalculation() As String
            Get
                Return ResourceManager.GetString("AffectsOTCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AffectsVacationPaymentCalculation() As String
            Get
                Return ResourceManager.GetString("AffectsVacationPaymentCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Age() As String
            Get
                Return ResourceManager.GetString("Age", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AgeGoupName() As String
            Get
                Return ResourceManager.GetString("AgeGoupName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AgeGroupCode() As String
            Get
                Return ResourceManager.GetString("AgeGroupCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AgeGroupName() As String
            Get
                Return ResourceManager.GetString("AgeGroupName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AgeGroupNameAlternate() As String
            Get
                Return ResourceManager.GetString("AgeGroupNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AgeLimit() As String
            Get
                Return ResourceManager.GetString("AgeLimit", resourceCulture)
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

        Friend Shared ReadOnly Property AllowanceCollectionID() As String
            Get
                Return ResourceManager.GetString("AllowanceCollectionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceIncreaseAmount() As String
            Get
                Return ResourceManager.GetString("AllowanceIncreaseAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AllowanceKey() As String
            Get
                Return ResourceManager.GetString("AllowanceKey", resourceCulture)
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

        Friend Shared ReadOnly Property AllowExportingBankPayrollList() As String
            Get
                Return ResourceManager.GetString("AllowExportingBankPayrollList", resourceCulture)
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

        Friend Shared ReadOnly Property AllowTerminationOnClosedMonth() As String
            Get
                Return ResourceManager.GetString("AllowTerminationOnClosedMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AlternateLanguageCode() As String
            Get
                Return ResourceManager.GetString("AlternateLanguageCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApplyMidMonthIncreaseToBasicSalary() As String
            Get
                Return ResourceManager.GetString("ApplyMidMonthIncreaseToBasicSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Approved() As String
            Get
                Return ResourceManager.GetString("Approved", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApprovedHours() As String
            Get
                Return ResourceManager.GetString("ApprovedHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ApproximateRate() As String
            Get
                Return ResourceManager.GetString("ApproximateRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AttendanceRecord() As String
            Get
                Return ResourceManager.GetString("AttendanceRecord", resourceCulture)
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

        Friend Shared ReadOnly Property AutoPost() As String
            Get
                Return ResourceManager.GetString("AutoPost", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AutoPostTime() As String
            Get
                Return ResourceManager.GetString("AutoPostTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AverageAmountIncludedInSocialSecuritySalaryCalculation() As String
            Get
                Return ResourceManager.GetString("AverageAmountIncludedInSocialSecuritySalaryCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BackupDatabaseBeforeMonthClosure() As String
            Get
                Return ResourceManager.GetString("BackupDatabaseBeforeMonthClosure", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankAccountNumber() As String
            Get
                Return ResourceManager.GetString("BankAccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankBranchCode() As String
            Get
                Return ResourceManager.GetString("BankBranchCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankBranchName() As String
            Get
                Return ResourceManager.GetString("BankBranchName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BankBranchNameAlternate() As String
            Get
                Return ResourceManager.GetString("BankBranchNameAlternate", resourceCulture)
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

        Friend Shared ReadOnly Property BankPropertyCode() As String
            Get
                Return ResourceManager.GetString("BankPropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BasicSalaryPercent() As String
            Get
                Return ResourceManager.GetString("BasicSalaryPercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BeneficiaryName() As String
            Get
                Return ResourceManager.GetString("BeneficiaryName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BirthDate() As String
            Get
                Return ResourceManager.GetString("BirthDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BirthPlace() As String
            Get
                Return ResourceManager.GetString("BirthPlace", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BloodTypeCode() As String
            Get
                Return ResourceManager.GetString("BloodTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BonusMonth() As String
            Get
                Return ResourceManager.GetString("BonusMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BOTCodeValue() As String
            Get
                Return ResourceManager.GetString("BOTCodeValue", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BreakHours() As String
            Get
                Return ResourceManager.GetString("BreakHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BreakName() As String
            Get
                Return ResourceManager.GetString("BreakName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BreakNameAlternate() As String
            Get
                Return ResourceManager.GetString("BreakNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property BreakNumber() As String
            Get
                Return ResourceManager.GetString("BreakNumber", resourceCulture)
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

        Friend Shared ReadOnly Property ByPassImpact() As String
            Get
                Return ResourceManager.GetString("ByPassImpact", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Calculated() As String
            Get
                Return ResourceManager.GetString("Calculated", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculateSalaryEveryMonth() As String
            Get
                Return ResourceManager.GetString("CalculateSalaryEveryMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanAddSalaries() As String
            Get
                Return ResourceManager.GetString("CanAddSalaries", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanModifySalaries() As String
            Get
                Return ResourceManager.GetString("CanModifySalaries", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanViewSalaries() As String
            Get
                Return ResourceManager.GetString("CanViewSalaries", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CaptureDataInterval() As String
            Get
                Return ResourceManager.GetString("CaptureDataInterval", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CashBankBranchCode() As String
            Get
                Return ResourceManager.GetString("CashBankBranchCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChangedToStateCode() As String
            Get
                Return ResourceManager.GetString("ChangedToStateCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChangeToStateCode() As String
            Get
                Return ResourceManager.GetString("ChangeToStateCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckAgainstJobBudgets() As String
            Get
                Return ResourceManager.GetString("CheckAgainstJobBudgets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckAgainstTicketBalance() As String
            Get
                Return ResourceManager.GetString("CheckAgainstTicketBalance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckAgainstVacationBalance() As String
            Get
                Return ResourceManager.GetString("CheckAgainstVacationBalance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckBankBranchCode() As String
            Get
                Return ResourceManager.GetString("CheckBankBranchCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Checked() As String
            Get
                Return ResourceManager.GetString("Checked", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property City() As String
            Get
                Return ResourceManager.GetString("City", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CityLedgerAmount() As String
            Get
                Return ResourceManager.GetString("CityLedgerAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClassCode() As String
            Get
                Return ResourceManager.GetString("ClassCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClassName() As String
            Get
                Return ResourceManager.GetString("ClassName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClassNameAlternate() As String
            Get
                Return ResourceManager.GetString("ClassNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CLCode() As String
            Get
                Return ResourceManager.GetString("CLCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CLName() As String
            Get
                Return ResourceManager.GetString("CLName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CLNameAlternate() As String
            Get
                Return ResourceManager.GetString("CLNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClockWait() As String
            Get
                Return ResourceManager.GetString("ClockWait", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Closed() As String
            Get
                Return ResourceManager.GetString("Closed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClusterCode() As String
            Get
                Return ResourceManager.GetString("ClusterCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClusterName() As String
            Get
                Return ResourceManager.GetString("ClusterName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClusterNameAlternate() As String
            Get
                Return ResourceManager.GetString("ClusterNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CollectionID() As String
            Get
                Return ResourceManager.GetString("CollectionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CollectionName() As String
            Get
                Return ResourceManager.GetString("CollectionName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CollectionNameAlternate() As String
            Get
                Return ResourceManager.GetString("CollectionNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CollectionTypeID() As String
            Get
                Return ResourceManager.GetString("CollectionTypeID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CommonCode() As String
            Get
                Return ResourceManager.GetString("CommonCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CompansationMethodID() As String
            Get
                Return ResourceManager.GetString("CompansationMethodID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CompanyCode() As String
            Get
                Return ResourceManager.GetString("CompanyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CompanyMobile() As String
            Get
                Return ResourceManager.GetString("CompanyMobile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CompanyMobileNumber() As String
            Get
                Return ResourceManager.GetString("CompanyMobileNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CompanyName() As String
            Get
                Return ResourceManager.GetString("CompanyName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CompanyNameAlternate() As String
            Get
                Return ResourceManager.GetString("CompanyNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractCode() As String
            Get
                Return ResourceManager.GetString("ContractCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractEndDate() As String
            Get
                Return ResourceManager.GetString("ContractEndDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractMaritalStateCode() As String
            Get
                Return ResourceManager.GetString("ContractMaritalStateCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractMonth() As String
            Get
                Return ResourceManager.GetString("ContractMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractName() As String
            Get
                Return ResourceManager.GetString("ContractName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractNameAlternate() As String
            Get
                Return ResourceManager.GetString("ContractNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractReference() As String
            Get
                Return ResourceManager.GetString("ContractReference", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractStartDate() As String
            Get
                Return ResourceManager.GetString("ContractStartDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CorporateServiceYears() As String
            Get
                Return ResourceManager.GetString("CorporateServiceYears", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CorporateStartDate() As String
            Get
                Return ResourceManager.GetString("CorporateStartDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CorporateStartDateAffectsIndemnitySlicesOnly() As String
            Get
                Return ResourceManager.GetString("CorporateStartDateAffectsIndemnitySlicesOnly", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Cost() As String
            Get
                Return ResourceManager.GetString("Cost", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CostModeCode() As String
            Get
                Return ResourceManager.GetString("CostModeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CountryCode() As String
            Get
                Return ResourceManager.GetString("CountryCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CoveragePercent() As String
            Get
                Return ResourceManager.GetString("CoveragePercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CRAccountNumber() As String
            Get
                Return ResourceManager.GetString("CRAccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Credit() As String
            Get
                Return ResourceManager.GetString("Credit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CreditFactor() As String
            Get
                Return ResourceManager.GetString("CreditFactor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CRTValues() As String
            Get
                Return ResourceManager.GetString("CRTValues", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CurrencyCode() As String
            Get
                Return ResourceManager.GetString("CurrencyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CustDate() As String
            Get
                Return ResourceManager.GetString("CustDate", resourceCulture)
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

        Friend Shared ReadOnly Property DatabaseVersion() As String
            Get
                Return ResourceManager.GetString("DatabaseVersion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DBAccountNumber() As String
            Get
                Return ResourceManager.GetString("DBAccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DBLoginName() As String
            Get
                Return ResourceManager.GetString("DBLoginName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DBName() As String
            Get
                Return ResourceManager.GetString("DBName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DBSchemaName() As String
            Get
                Return ResourceManager.GetString("DBSchemaName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DBTValues() As String
            Get
                Return ResourceManager.GetString("DBTValues", resourceCulture)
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

        Friend Shared ReadOnly Property DeductionAmount() As String
            Get
                Return ResourceManager.GetString("DeductionAmount", resourceCulture)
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

        Friend Shared ReadOnly Property DeductionCollectionID() As String
            Get
                Return ResourceManager.GetString("DeductionCollectionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionIsPercentOfBasic() As String
            Get
                Return ResourceManager.GetString("DeductionIsPercentOfBasic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeductionKey() As String
            Get
                Return ResourceManager.GetString("DeductionKey", resourceCulture)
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

        Friend Shared ReadOnly Property DeductionVacationTypeCode() As String
            Get
                Return ResourceManager.GetString("DeductionVacationTypeCode", resourceCulture)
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

        Friend Shared ReadOnly Property DefaultCompensationMethodID() As String
            Get
                Return ResourceManager.GetString("DefaultCompensationMethodID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultDateOutToDateIn() As String
            Get
                Return ResourceManager.GetString("DefaultDateOutToDateIn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultLanguageCode() As String
            Get
                Return ResourceManager.GetString("DefaultLanguageCode", resourceCulture)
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

        Friend Shared ReadOnly Property DefaultRecognitionFormat() As String
            Get
                Return ResourceManager.GetString("DefaultRecognitionFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultReportFormat() As String
            Get
                Return ResourceManager.GetString("DefaultReportFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultReportID() As String
            Get
                Return ResourceManager.GetString("DefaultReportID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultShiftCode() As String
            Get
                Return ResourceManager.GetString("DefaultShiftCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultTolerance() As String
            Get
                Return ResourceManager.GetString("DefaultTolerance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultVacationAdvancePaymentFormat() As String
            Get
                Return ResourceManager.GetString("DefaultVacationAdvancePaymentFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultWarningFormat() As String
            Get
                Return ResourceManager.GetString("DefaultWarningFormat", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DegreeCode() As String
            Get
                Return ResourceManager.GetString("DegreeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DegreeName() As String
            Get
                Return ResourceManager.GetString("DegreeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DegreeNameAlternate() As String
            Get
                Return ResourceManager.GetString("DegreeNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DegreeYear() As String
            Get
                Return ResourceManager.GetString("DegreeYear", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantCode() As String
            Get
                Return ResourceManager.GetString("DependantCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantName() As String
            Get
                Return ResourceManager.GetString("DependantName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantNameAlternate() As String
            Get
                Return ResourceManager.GetString("DependantNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantNumber() As String
            Get
                Return ResourceManager.GetString("DependantNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantNumberBase() As String
            Get
                Return ResourceManager.GetString("DependantNumberBase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantRelationCode() As String
            Get
                Return ResourceManager.GetString("DependantRelationCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantTypeCode() As String
            Get
                Return ResourceManager.GetString("DependantTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Description() As String
            Get
                Return ResourceManager.GetString("Description", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DescriptionAlternate() As String
            Get
                Return ResourceManager.GetString("DescriptionAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DesignationID() As String
            Get
                Return ResourceManager.GetString("DesignationID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeviceName() As String
            Get
                Return ResourceManager.GetString("DeviceName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeviceNameAlternate() As String
            Get
                Return ResourceManager.GetString("DeviceNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeviceNumber() As String
            Get
                Return ResourceManager.GetString("DeviceNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeviceTypeCode() As String
            Get
                Return ResourceManager.GetString("DeviceTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DICover() As String
            Get
                Return ResourceManager.GetString("DICover", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DIEmployeeShare() As String
            Get
                Return ResourceManager.GetString("DIEmployeeShare", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DIEmployerShare() As String
            Get
                Return ResourceManager.GetString("DIEmployerShare", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DirectionCode() As String
            Get
                Return ResourceManager.GetString("DirectionCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DisableUserLogInTimekeepingInterface() As String
            Get
                Return ResourceManager.GetString("DisableUserLogInTimekeepingInterface", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscountPercent() As String
            Get
                Return ResourceManager.GetString("DiscountPercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscrepancyRounding() As String
            Get
                Return ResourceManager.GetString("DiscrepancyRounding", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscrepancyTypeID() As String
            Get
                Return ResourceManager.GetString("DiscrepancyTypeID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DocumentNumber() As String
            Get
                Return ResourceManager.GetString("DocumentNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DocumentNumberRequired() As String
            Get
                Return ResourceManager.GetString("DocumentNumberRequired", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DocumentTypeCode() As String
            Get
                Return ResourceManager.GetString("DocumentTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DocumentTypeName() As String
            Get
                Return ResourceManager.GetString("DocumentTypeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DocumentTypeNameAlternate() As String
            Get
                Return ResourceManager.GetString("DocumentTypeNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DoubleSwipeInterval() As String
            Get
                Return ResourceManager.GetString("DoubleSwipeInterval", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Duration() As String
            Get
                Return ResourceManager.GetString("Duration", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EarlyDepartureHours() As String
            Get
                Return ResourceManager.GetString("EarlyDepartureHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EligibleForBonus() As String
            Get
                Return ResourceManager.GetString("EligibleForBonus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EligibleForIncometaxExemption() As String
            Get
                Return ResourceManager.GetString("EligibleForIncometaxExemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EligibleForIndemnity() As String
            Get
                Return ResourceManager.GetString("EligibleForIndemnity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EligibleForOvertime() As String
            Get
                Return ResourceManager.GetString("EligibleForOvertime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EligibleForRehiring() As String
            Get
                Return ResourceManager.GetString("EligibleForRehiring", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Email() As String
            Get
                Return ResourceManager.GetString("Email", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmergencyContact() As String
            Get
                Return ResourceManager.GetString("EmergencyContact", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeCollectionID() As String
            Get
                Return ResourceManager.GetString("EmployeeCollectionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeFullName() As String
            Get
                Return ResourceManager.GetString("EmployeeFullName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeFullNameAlternate() As String
            Get
                Return ResourceManager.GetString("EmployeeFullNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeNumber() As String
            Get
                Return ResourceManager.GetString("EmployeeNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeePropertyCode() As String
            Get
                Return ResourceManager.GetString("EmployeePropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeShare() As String
            Get
                Return ResourceManager.GetString("EmployeeShare", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeShareMax() As String
            Get
                Return ResourceManager.GetString("EmployeeShareMax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeSharePercent() As String
            Get
                Return ResourceManager.GetString("EmployeeSharePercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeTypeCode() As String
            Get
                Return ResourceManager.GetString("EmployeeTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeTypeCollectionID() As String
            Get
                Return ResourceManager.GetString("EmployeeTypeCollectionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeTypeName() As String
            Get
                Return ResourceManager.GetString("EmployeeTypeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeTypeNameAlternate() As String
            Get
                Return ResourceManager.GetString("EmployeeTypeNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployeeTypePropertyCode() As String
            Get
                Return ResourceManager.GetString("EmployeeTypePropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Employer() As String
            Get
                Return ResourceManager.GetString("Employer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployerCRAccountNumber() As String
            Get
                Return ResourceManager.GetString("EmployerCRAccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployerCRTValues() As String
            Get
                Return ResourceManager.GetString("EmployerCRTValues", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployerDBAccountNumber() As String
            Get
                Return ResourceManager.GetString("EmployerDBAccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployerDBTValues() As String
            Get
                Return ResourceManager.GetString("EmployerDBTValues", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployerShare() As String
            Get
                Return ResourceManager.GetString("EmployerShare", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployerShareMax() As String
            Get
                Return ResourceManager.GetString("EmployerShareMax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EmployerSharePercent() As String
            Get
                Return ResourceManager.GetString("EmployerSharePercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EndBasicSalary() As String
            Get
                Return ResourceManager.GetString("EndBasicSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EndDate() As String
            Get
                Return ResourceManager.GetString("EndDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EndTime() As String
            Get
                Return ResourceManager.GetString("EndTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EntitlementDays() As String
            Get
                Return ResourceManager.GetString("EntitlementDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EscalateToRule() As String
            Get
                Return ResourceManager.GetString("EscalateToRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EventCategoryID() As String
            Get
                Return ResourceManager.GetString("EventCategoryID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EventDays() As String
            Get
                Return ResourceManager.GetString("EventDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EventTypeID() As String
            Get
                Return ResourceManager.GetString("EventTypeID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExceedingEntitlementOnly() As String
            Get
                Return ResourceManager.GetString("ExceedingEntitlementOnly", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExchangeRate() As String
            Get
                Return ResourceManager.GetString("ExchangeRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExcludeFromAttendanceSheet() As String
            Get
                Return ResourceManager.GetString("ExcludeFromAttendanceSheet", resourceCulture)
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

        Friend Shared ReadOnly Property ExemptedFromSocialSecurity() As String
            Get
                Return ResourceManager.GetString("ExemptedFromSocialSecurity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExemptionAmount() As String
            Get
                Return ResourceManager.GetString("ExemptionAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExemptionID() As String
            Get
                Return ResourceManager.GetString("ExemptionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExemptionName() As String
            Get
                Return ResourceManager.GetString("ExemptionName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExemptionNameAlternate() As String
            Get
                Return ResourceManager.GetString("ExemptionNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExemptionOrder() As String
            Get
                Return ResourceManager.GetString("ExemptionOrder", resourceCulture)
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

        Friend Shared ReadOnly Property ExemptionTypeID() As String
            Get
                Return ResourceManager.GetString("ExemptionTypeID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExitDeviceNumber() As String
            Get
                Return ResourceManager.GetString("ExitDeviceNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExpectedReturnDate() As String
            Get
                Return ResourceManager.GetString("ExpectedReturnDate", resourceCulture)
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

        Friend Shared ReadOnly Property ExportDelimiter() As String
            Get
                Return ResourceManager.GetString("ExportDelimiter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExportWorkingHoursInPayrollVoucher() As String
            Get
                Return ResourceManager.GetString("ExportWorkingHoursInPayrollVoucher", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExternalRelocation() As String
            Get
                Return ResourceManager.GetString("ExternalRelocation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtraHours() As String
            Get
                Return ResourceManager.GetString("ExtraHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ExtraPay() As String
            Get
                Return ResourceManager.GetString("ExtraPay", resourceCulture)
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

        Friend Shared ReadOnly Property FieldName() As String
            Get
                Return ResourceManager.GetString("FieldName", resourceCulture)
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

        Friend Shared ReadOnly Property FilePath() As String
            Get
                Return ResourceManager.GetString("FilePath", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FirstInstallmentMonth() As String
            Get
                Return ResourceManager.GetString("FirstInstallmentMonth", resourceCulture)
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

        Friend Shared ReadOnly Property FixedOvertimeDays() As String
            Get
                Return ResourceManager.GetString("FixedOvertimeDays", resourceCulture)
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

        Friend Shared ReadOnly Property FixedSizeExport() As String
            Get
                Return ResourceManager.GetString("FixedSizeExport", resourceCulture)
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

        Friend Shared ReadOnly Property ForTK() As String
            Get
                Return ResourceManager.GetString("ForTK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FTPSite() As String
            Get
                Return ResourceManager.GetString("FTPSite", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FullRecords() As String
            Get
                Return ResourceManager.GetString("FullRecords", resourceCulture)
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

        Friend Shared ReadOnly Property GenderCode() As String
            Get
                Return ResourceManager.GetString("GenderCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GenerateVouchersByEmployeeType() As String
            Get
                Return ResourceManager.GetString("GenerateVouchersByEmployeeType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeCode() As String
            Get
                Return ResourceManager.GetString("GradeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GradeCollectionID() As String
            Get
                Return ResourceManager.GetString("GradeCollectionID", resourceCulture)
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

        Friend Shared ReadOnly Property GroupID() As String
            Get
                Return ResourceManager.GetString("GroupID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GroupName() As String
            Get
                Return ResourceManager.GetString("GroupName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GroupNameAlternate() As String
            Get
                Return ResourceManager.GetString("GroupNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property GuestContact() As String
            Get
                Return ResourceManager.GetString("GuestContact", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HealthStateCode() As String
            Get
                Return ResourceManager.GetString("HealthStateCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HealthStateName() As String
            Get
                Return ResourceManager.GetString("HealthStateName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HealthStateNameAlternate() As String
            Get
                Return ResourceManager.GetString("HealthStateNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HirePointCode() As String
            Get
                Return ResourceManager.GetString("HirePointCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HirePointName() As String
            Get
                Return ResourceManager.GetString("HirePointName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HirePointNameAlternate() As String
            Get
                Return ResourceManager.GetString("HirePointNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HirePointsCode() As String
            Get
                Return ResourceManager.GetString("HirePointsCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HireSourceCode() As String
            Get
                Return ResourceManager.GetString("HireSourceCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HireSourceName() As String
            Get
                Return ResourceManager.GetString("HireSourceName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property HireSourceNameAlternate() As String
            Get
                Return ResourceManager.GetString("HireSourceNameAlternate", resourceCulture)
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

        Friend Shared ReadOnly Property HRBlocked() As String
            Get
                Return ResourceManager.GetString("HRBlocked", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IBAN() As String
            Get
                Return ResourceManager.GetString("IBAN", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ImportDelimiter() As String
            Get
                Return ResourceManager.GetString("ImportDelimiter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncludedInSocialSecurity() As String
            Get
                Return ResourceManager.GetString("IncludedInSocialSecurity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncludeInBOVoucher() As String
            Get
                Return ResourceManager.GetString("IncludeInBOVoucher", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncludeTicketRequestInVacationRequest() As String
            Get
                Return ResourceManager.GetString("IncludeTicketRequestInVacationRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncomeTaxNumber() As String
            Get
                Return ResourceManager.GetString("IncomeTaxNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property IncreaseAmount() As String
            Get
                Return ResourceManager.GetString("IncreaseAmount", resourceCulture)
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

        Friend Shared ReadOnly Property IndemnityPreviousUnpaidDays() As String
            Get
                Return ResourceManager.GetString("IndemnityPreviousUnpaidDays", resourceCulture)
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

        Friend Shared ReadOnly Property IndirectActorID() As String
            Get
                Return ResourceManager.GetString("IndirectActorID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InformDate() As String
            Get
                Return ResourceManager.GetString("InformDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Inkind() As String
            Get
                Return ResourceManager.GetString("Inkind", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InRecordCode() As String
            Get
                Return ResourceManager.GetString("InRecordCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InstallmentAmount() As String
            Get
                Return ResourceManager.GetString("InstallmentAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InstallmentNumber() As String
            Get
                Return ResourceManager.GetString("InstallmentNumber", resourceCulture)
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

        Friend Shared ReadOnly Property InterfaceCode() As String
            Get
                Return ResourceManager.GetString("InterfaceCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property InterfaceID() As String
            Get
                Return ResourceManager.GetString("InterfaceID", resourceCulture)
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

        Friend Shared ReadOnly Property InternalRelocation() As String
            Get
                Return ResourceManager.GetString("InternalRelocation", resourceCulture)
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

        Friend Shared ReadOnly Property IsPaddingRight() As String
            Get
                Return ResourceManager.GetString("IsPaddingRight", resourceCulture)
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

        Friend Shared ReadOnly Property IssuePlace() As String
            Get
                Return ResourceManager.GetString("IssuePlace", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LanguageCode() As String
            Get
                Return ResourceManager.GetString("LanguageCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LanguageName() As String
            Get
                Return ResourceManager.GetString("LanguageName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LanguageNameAlternate() As String
            Get
                Return ResourceManager.GetString("LanguageNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LateArrivalHours() As String
            Get
                Return ResourceManager.GetString("LateArrivalHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveKey() As String
            Get
                Return ResourceManager.GetString("LeaveKey", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveName() As String
            Get
                Return ResourceManager.GetString("LeaveName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveNameAlternate() As String
            Get
                Return ResourceManager.GetString("LeaveNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveTypeID() As String
            Get
                Return ResourceManager.GetString("LeaveTypeID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LeaveTypeName() As String
            Get
                Return ResourceManager.GetString("LeaveTypeName", resourceCulture)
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

        Friend Shared ReadOnly Property LifeInsurance() As String
            Get
                Return ResourceManager.GetString("LifeInsurance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LifeInsuranceCoverageAmount() As String
            Get
                Return ResourceManager.GetString("LifeInsuranceCoverageAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LimitToDomain() As String
            Get
                Return ResourceManager.GetString("LimitToDomain", resourceCulture)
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

        Friend Shared ReadOnly Property LIPolicyNumber() As String
            Get
                Return ResourceManager.GetString("LIPolicyNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanAmount() As String
            Get
                Return ResourceManager.GetString("LoanAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanID() As String
            Get
                Return ResourceManager.GetString("LoanID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LoanSalaryMultiplier() As String
            Get
                Return ResourceManager.GetString("LoanSalaryMultiplier", resourceCulture)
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

        Friend Shared ReadOnly Property LocationID() As String
            Get
                Return ResourceManager.GetString("LocationID", resourceCulture)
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

        Friend Shared ReadOnly Property Lost() As String
            Get
                Return ResourceManager.GetString("Lost", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Magnetic() As String
            Get
                Return ResourceManager.GetString("Magnetic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MailAccountName() As String
            Get
                Return ResourceManager.GetString("MailAccountName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MailProfileName() As String
            Get
                Return ResourceManager.GetString("MailProfileName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaritalStateCode() As String
            Get
                Return ResourceManager.GetString("MaritalStateCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MasterClusterCode() As String
            Get
                Return ResourceManager.GetString("MasterClusterCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MasterCurrencyCode() As String
            Get
                Return ResourceManager.GetString("MasterCurrencyCode", resourceCulture)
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

        Friend Shared ReadOnly Property MaximumAmountPerMonth() As String
            Get
                Return ResourceManager.GetString("MaximumAmountPerMonth", resourceCulture)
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

        Friend Shared ReadOnly Property MaximumPaymentInMonths() As String
            Get
                Return ResourceManager.GetString("MaximumPaymentInMonths", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaximumRequestPastDays() As String
            Get
                Return ResourceManager.GetString("MaximumRequestPastDays", resourceCulture)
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

        Friend Shared ReadOnly Property MaxMonthlyLeaveHours() As String
            Get
                Return ResourceManager.GetString("MaxMonthlyLeaveHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MaxPay() As String
            Get
                Return ResourceManager.GetString("MaxPay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MedicalCheckupRequired() As String
            Get
                Return ResourceManager.GetString("MedicalCheckupRequired", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageTime() As String
            Get
                Return ResourceManager.GetString("MessageTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MIBeneficiary() As String
            Get
                Return ResourceManager.GetString("MIBeneficiary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MIBenefitDate() As String
            Get
                Return ResourceManager.GetString("MIBenefitDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MIClassCode() As String
            Get
                Return ResourceManager.GetString("MIClassCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MIClassName() As String
            Get
                Return ResourceManager.GetString("MIClassName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MIClassNameAlternate() As String
            Get
                Return ResourceManager.GetString("MIClassNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MIMember() As String
            Get
                Return ResourceManager.GetString("MIMember", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MinimumAdminUnitLevel() As String
            Get
                Return ResourceManager.GetString("MinimumAdminUnitLevel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MinimumMonths() As String
            Get
                Return ResourceManager.GetString("MinimumMonths", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MinimumPasswordLength() As String
            Get
                Return ResourceManager.GetString("MinimumPasswordLength", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MinimumSalary() As String
            Get
                Return ResourceManager.GetString("MinimumSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MinimumServiceYears() As String
            Get
                Return ResourceManager.GetString("MinimumServiceYears", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MinimumWage() As String
            Get
                Return ResourceManager.GetString("MinimumWage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MinPay() As String
            Get
                Return ResourceManager.GetString("MinPay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MINumber() As String
            Get
                Return ResourceManager.GetString("MINumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MobileNumber() As String
            Get
                Return ResourceManager.GetString("MobileNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MOLNumber() As String
            Get
                Return ResourceManager.GetString("MOLNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthCutOffDay() As String
            Get
                Return ResourceManager.GetString("MonthCutOffDay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthDaysModeCode() As String
            Get
                Return ResourceManager.GetString("MonthDaysModeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyAutoCredit() As String
            Get
                Return ResourceManager.GetString("MonthlyAutoCredit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthlyInstallmentAmount() As String
            Get
                Return ResourceManager.GetString("MonthlyInstallmentAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MonthsPerTicketEntitlement() As String
            Get
                Return ResourceManager.GetString("MonthsPerTicketEntitlement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MotherName() As String
            Get
                Return ResourceManager.GetString("MotherName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MovementDate() As String
            Get
                Return ResourceManager.GetString("MovementDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MovementID() As String
            Get
                Return ResourceManager.GetString("MovementID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MovementReasonCode() As String
            Get
                Return ResourceManager.GetString("MovementReasonCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MovementReasonName() As String
            Get
                Return ResourceManager.GetString("MovementReasonName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MovementReasonNameAlternate() As String
            Get
                Return ResourceManager.GetString("MovementReasonNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MovementTypeID() As String
            Get
                Return ResourceManager.GetString("MovementTypeID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MultiplyAccrualOvertimeDaysbyOvertimeRate() As String
            Get
                Return ResourceManager.GetString("MultiplyAccrualOvertimeDaysbyOvertimeRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NationalityCode() As String
            Get
                Return ResourceManager.GetString("NationalityCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NationalNumber() As String
            Get
                Return ResourceManager.GetString("NationalNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NetSalaryAccountNumber() As String
            Get
                Return ResourceManager.GetString("NetSalaryAccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NetSalaryTValues() As String
            Get
                Return ResourceManager.GetString("NetSalaryTValues", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewAllowanceAmount() As String
            Get
                Return ResourceManager.GetString("NewAllowanceAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewBasicSalary() As String
            Get
                Return ResourceManager.GetString("NewBasicSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewContractMaritalStateCode() As String
            Get
                Return ResourceManager.GetString("NewContractMaritalStateCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewEligibleForBonus() As String
            Get
                Return ResourceManager.GetString("NewEligibleForBonus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewEligibleForOvertime() As String
            Get
                Return ResourceManager.GetString("NewEligibleForOvertime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewEmployeeTypeCode() As String
            Get
                Return ResourceManager.GetString("NewEmployeeTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewFixedSCAmount() As String
            Get
                Return ResourceManager.GetString("NewFixedSCAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewGradeCode() As String
            Get
                Return ResourceManager.GetString("NewGradeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewMonthsPerTicketEntitlement() As String
            Get
                Return ResourceManager.GetString("NewMonthsPerTicketEntitlement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewOccupationCode() As String
            Get
                Return ResourceManager.GetString("NewOccupationCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewOvertimeCompensationMethodID() As String
            Get
                Return ResourceManager.GetString("NewOvertimeCompensationMethodID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewSCAmount() As String
            Get
                Return ResourceManager.GetString("NewSCAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewSCPoints() As String
            Get
                Return ResourceManager.GetString("NewSCPoints", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewTicketClassCode() As String
            Get
                Return ResourceManager.GetString("NewTicketClassCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewTicketEntitlement() As String
            Get
                Return ResourceManager.GetString("NewTicketEntitlement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewTicketSectorCode() As String
            Get
                Return ResourceManager.GetString("NewTicketSectorCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NewUnitID() As String
            Get
                Return ResourceManager.GetString("NewUnitID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NotAffectedbyWorkingDays() As String
            Get
                Return ResourceManager.GetString("NotAffectedbyWorkingDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NotificationDays() As String
            Get
                Return ResourceManager.GetString("NotificationDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NotificationMethodID() As String
            Get
                Return ResourceManager.GetString("NotificationMethodID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NotificationNumber() As String
            Get
                Return ResourceManager.GetString("NotificationNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Occupation() As String
            Get
                Return ResourceManager.GetString("Occupation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OccupationCode() As String
            Get
                Return ResourceManager.GetString("OccupationCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OccupationCollectionID() As String
            Get
                Return ResourceManager.GetString("OccupationCollectionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OccupationName() As String
            Get
                Return ResourceManager.GetString("OccupationName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OccupationNameAlternate() As String
            Get
                Return ResourceManager.GetString("OccupationNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OffDay1() As String
            Get
                Return ResourceManager.GetString("OffDay1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OffDay2() As String
            Get
                Return ResourceManager.GetString("OffDay2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OffDays() As String
            Get
                Return ResourceManager.GetString("OffDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OffDaysPerMonth() As String
            Get
                Return ResourceManager.GetString("OffDaysPerMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OffdayVacationTypeCode() As String
            Get
                Return ResourceManager.GetString("OffdayVacationTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OffHours() As String
            Get
                Return ResourceManager.GetString("OffHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OfficialDocumentTypeCode() As String
            Get
                Return ResourceManager.GetString("OfficialDocumentTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OICover() As String
            Get
                Return ResourceManager.GetString("OICover", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OIEmployeeShare() As String
            Get
                Return ResourceManager.GetString("OIEmployeeShare", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OIEmployerShare() As String
            Get
                Return ResourceManager.GetString("OIEmployerShare", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldAllowanceAmount() As String
            Get
                Return ResourceManager.GetString("OldAllowanceAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldBasicSalary() As String
            Get
                Return ResourceManager.GetString("OldBasicSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldContractMaritalStateCode() As String
            Get
                Return ResourceManager.GetString("OldContractMaritalStateCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldEligibleForBonus() As String
            Get
                Return ResourceManager.GetString("OldEligibleForBonus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldEligibleForOvertime() As String
            Get
                Return ResourceManager.GetString("OldEligibleForOvertime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldEmployeeTypeCode() As String
            Get
                Return ResourceManager.GetString("OldEmployeeTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldFixedSCAmount() As String
            Get
                Return ResourceManager.GetString("OldFixedSCAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldGradeCode() As String
            Get
                Return ResourceManager.GetString("OldGradeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldMonthsPerTicketEntitlement() As String
            Get
                Return ResourceManager.GetString("OldMonthsPerTicketEntitlement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldOccupationCode() As String
            Get
                Return ResourceManager.GetString("OldOccupationCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldOvertimeCompensationMethodID() As String
            Get
                Return ResourceManager.GetString("OldOvertimeCompensationMethodID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldSCAmount() As String
            Get
                Return ResourceManager.GetString("OldSCAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldSCPoints() As String
            Get
                Return ResourceManager.GetString("OldSCPoints", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldTicketClassCode() As String
            Get
                Return ResourceManager.GetString("OldTicketClassCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldTicketEntitlement() As String
            Get
                Return ResourceManager.GetString("OldTicketEntitlement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldTicketSectorCode() As String
            Get
                Return ResourceManager.GetString("OldTicketSectorCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OldUnitID() As String
            Get
                Return ResourceManager.GetString("OldUnitID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OriginalText() As String
            Get
                Return ResourceManager.GetString("OriginalText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OriginTown() As String
            Get
                Return ResourceManager.GetString("OriginTown", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OTAmount() As String
            Get
                Return ResourceManager.GetString("OTAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OTDate() As String
            Get
                Return ResourceManager.GetString("OTDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OTDays() As String
            Get
                Return ResourceManager.GetString("OTDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OTHours() As String
            Get
                Return ResourceManager.GetString("OTHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OTPosted() As String
            Get
                Return ResourceManager.GetString("OTPosted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OTRate() As String
            Get
                Return ResourceManager.GetString("OTRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OTRateHours() As String
            Get
                Return ResourceManager.GetString("OTRateHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OTSalary() As String
            Get
                Return ResourceManager.GetString("OTSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OTTypeCode() As String
            Get
                Return ResourceManager.GetString("OTTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OutRecordCode() As String
            Get
                Return ResourceManager.GetString("OutRecordCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OvertimeCompensationMethodID() As String
            Get
                Return ResourceManager.GetString("OvertimeCompensationMethodID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OvertimeRateCalculationBasedOn30Days() As String
            Get
                Return ResourceManager.GetString("OvertimeRateCalculationBasedOn30Days", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property OvertimeVacationTypeCode() As String
            Get
                Return ResourceManager.GetString("OvertimeVacationTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaddingChar() As String
            Get
                Return ResourceManager.GetString("PaddingChar", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PageNumber() As String
            Get
                Return ResourceManager.GetString("PageNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Paid() As String
            Get
                Return ResourceManager.GetString("Paid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaidDays() As String
            Get
                Return ResourceManager.GetString("PaidDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaidVacationFactor() As String
            Get
                Return ResourceManager.GetString("PaidVacationFactor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ParentClusterCode() As String
            Get
                Return ResourceManager.GetString("ParentClusterCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ParentOccupationCode() As String
            Get
                Return ResourceManager.GetString("ParentOccupationCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ParentPropertyCode() As String
            Get
                Return ResourceManager.GetString("ParentPropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ParentUnitID() As String
            Get
                Return ResourceManager.GetString("ParentUnitID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PartialCredit() As String
            Get
                Return ResourceManager.GetString("PartialCredit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PasswordBlocked() As String
            Get
                Return ResourceManager.GetString("PasswordBlocked", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PasswordCaseSensitive() As String
            Get
                Return ResourceManager.GetString("PasswordCaseSensitive", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PasswordExpired() As String
            Get
                Return ResourceManager.GetString("PasswordExpired", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PasswordHistoryMaximumCount() As String
            Get
                Return ResourceManager.GetString("PasswordHistoryMaximumCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PasswordLifeTime() As String
            Get
                Return ResourceManager.GetString("PasswordLifeTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PasswordMaximumRetries() As String
            Get
                Return ResourceManager.GetString("PasswordMaximumRetries", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PasswordMustContainCapitalLetter() As String
            Get
                Return ResourceManager.GetString("PasswordMustContainCapitalLetter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PasswordMustContainLetter() As String
            Get
                Return ResourceManager.GetString("PasswordMustContainLetter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PasswordMustContainNumber() As String
            Get
                Return ResourceManager.GetString("PasswordMustContainNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PasswordMustContainSpecialCharacter() As String
            Get
                Return ResourceManager.GetString("PasswordMustContainSpecialCharacter", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PasswordMustNotBeSameAsLoginName() As String
            Get
                Return ResourceManager.GetString("PasswordMustNotBeSameAsLoginName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PasswordNeverExpires() As String
            Get
                Return ResourceManager.GetString("PasswordNeverExpires", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaymentAllowanceCode() As String
            Get
                Return ResourceManager.GetString("PaymentAllowanceCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaymentAmount() As String
            Get
                Return ResourceManager.GetString("PaymentAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaymentDate() As String
            Get
                Return ResourceManager.GetString("PaymentDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaymentDurationCode() As String
            Get
                Return ResourceManager.GetString("PaymentDurationCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaymentNumber() As String
            Get
                Return ResourceManager.GetString("PaymentNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PaymentSalary() As String
            Get
                Return ResourceManager.GetString("PaymentSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayMonth() As String
            Get
                Return ResourceManager.GetString("PayMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayRate() As String
            Get
                Return ResourceManager.GetString("PayRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollCalculationModeID() As String
            Get
                Return ResourceManager.GetString("PayrollCalculationModeID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollMonth() As String
            Get
                Return ResourceManager.GetString("PayrollMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollUnitID() As String
            Get
                Return ResourceManager.GetString("PayrollUnitID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PayrollUnitPropertyCode() As String
            Get
                Return ResourceManager.GetString("PayrollUnitPropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PercentOfBasic() As String
            Get
                Return ResourceManager.GetString("PercentOfBasic", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property POBox() As String
            Get
                Return ResourceManager.GetString("POBox", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PointsBySalary() As String
            Get
                Return ResourceManager.GetString("PointsBySalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PostalCode() As String
            Get
                Return ResourceManager.GetString("PostalCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Posted() As String
            Get
                Return ResourceManager.GetString("Posted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PostingRoleID() As String
            Get
                Return ResourceManager.GetString("PostingRoleID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrepaymentAmount() As String
            Get
                Return ResourceManager.GetString("PrepaymentAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PreventWorkingOnNextMonthAttendance() As String
            Get
                Return ResourceManager.GetString("PreventWorkingOnNextMonthAttendance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PreviousIndemnityNotPaid() As String
            Get
                Return ResourceManager.GetString("PreviousIndemnityNotPaid", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrevStartDate() As String
            Get
                Return ResourceManager.GetString("PrevStartDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinterName() As String
            Get
                Return ResourceManager.GetString("PrinterName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyAddress() As String
            Get
                Return ResourceManager.GetString("PropertyAddress", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyAddressAlternate() As String
            Get
                Return ResourceManager.GetString("PropertyAddressAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyCode() As String
            Get
                Return ResourceManager.GetString("PropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyDistrictName() As String
            Get
                Return ResourceManager.GetString("PropertyDistrictName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyHeadNumber() As String
            Get
                Return ResourceManager.GetString("PropertyHeadNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyHeadPropertyCode() As String
            Get
                Return ResourceManager.GetString("PropertyHeadPropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyIncomeTaxNumber() As String
            Get
                Return ResourceManager.GetString("PropertyIncomeTaxNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyMobile() As String
            Get
                Return ResourceManager.GetString("PropertyMobile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyName() As String
            Get
                Return ResourceManager.GetString("PropertyName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyNameAlternate() As String
            Get
                Return ResourceManager.GetString("PropertyNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyPhone() As String
            Get
                Return ResourceManager.GetString("PropertyPhone", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyPOBox() As String
            Get
                Return ResourceManager.GetString("PropertyPOBox", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyRepresentativeName() As String
            Get
                Return ResourceManager.GetString("PropertyRepresentativeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PropertyStreetName() As String
            Get
                Return ResourceManager.GetString("PropertyStreetName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecipientActorCollectionID() As String
            Get
                Return ResourceManager.GetString("RecipientActorCollectionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecipientActorID() As String
            Get
                Return ResourceManager.GetString("RecipientActorID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecipientDesignationID() As String
            Get
                Return ResourceManager.GetString("RecipientDesignationID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecipientIndirectActorCollectionID() As String
            Get
                Return ResourceManager.GetString("RecipientIndirectActorCollectionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecipientIndirectActorID() As String
            Get
                Return ResourceManager.GetString("RecipientIndirectActorID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecipientOccupationCode() As String
            Get
                Return ResourceManager.GetString("RecipientOccupationCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecipientOccupationCollectionID() As String
            Get
                Return ResourceManager.GetString("RecipientOccupationCollectionID", resourceCulture)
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

        Friend Shared ReadOnly Property RecipientRoleCollectionID() As String
            Get
                Return ResourceManager.GetString("RecipientRoleCollectionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecipientRoleID() As String
            Get
                Return ResourceManager.GetString("RecipientRoleID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecipientUnitCollectionID() As String
            Get
                Return ResourceManager.GetString("RecipientUnitCollectionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecipientUnitID() As String
            Get
                Return ResourceManager.GetString("RecipientUnitID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecognitionDate() As String
            Get
                Return ResourceManager.GetString("RecognitionDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecognitionReasonCode() As String
            Get
                Return ResourceManager.GetString("RecognitionReasonCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecognitionReasonName() As String
            Get
                Return ResourceManager.GetString("RecognitionReasonName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecognitionReasonNameAlternate() As String
            Get
                Return ResourceManager.GetString("RecognitionReasonNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecordOrder() As String
            Get
                Return ResourceManager.GetString("RecordOrder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Recurring() As String
            Get
                Return ResourceManager.GetString("Recurring", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Recursive() As String
            Get
                Return ResourceManager.GetString("Recursive", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RecursiveLevel() As String
            Get
                Return ResourceManager.GetString("RecursiveLevel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReferenceNumber() As String
            Get
                Return ResourceManager.GetString("ReferenceNumber", resourceCulture)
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

        Friend Shared ReadOnly Property RegularPay() As String
            Get
                Return ResourceManager.GetString("RegularPay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReligionCode() As String
            Get
                Return ResourceManager.GetString("ReligionCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReligionName() As String
            Get
                Return ResourceManager.GetString("ReligionName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReligionNameAlternate() As String
            Get
                Return ResourceManager.GetString("ReligionNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequestCatCode() As String
            Get
                Return ResourceManager.GetString("RequestCatCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequestedByNumber() As String
            Get
                Return ResourceManager.GetString("RequestedByNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequestedByPropertyCode() As String
            Get
                Return ResourceManager.GetString("RequestedByPropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequesterDesignationID() As String
            Get
                Return ResourceManager.GetString("RequesterDesignationID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequesterGradeCode() As String
            Get
                Return ResourceManager.GetString("RequesterGradeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequesterOccupationCode() As String
            Get
                Return ResourceManager.GetString("RequesterOccupationCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequesterPropertyCode() As String
            Get
                Return ResourceManager.GetString("RequesterPropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequesterRoleID() As String
            Get
                Return ResourceManager.GetString("RequesterRoleID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequesterUnitID() As String
            Get
                Return ResourceManager.GetString("RequesterUnitID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequestReminderInterval() As String
            Get
                Return ResourceManager.GetString("RequestReminderInterval", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequestStandardDuration() As String
            Get
                Return ResourceManager.GetString("RequestStandardDuration", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequestTypeClosingAgentID() As String
            Get
                Return ResourceManager.GetString("RequestTypeClosingAgentID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequestTypeID() As String
            Get
                Return ResourceManager.GetString("RequestTypeID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RequestTypeImpactID() As String
            Get
                Return ResourceManager.GetString("RequestTypeImpactID", resourceCulture)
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

        Friend Shared ReadOnly Property RequiresBOMapping() As String
            Get
                Return ResourceManager.GetString("RequiresBOMapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ReturnIncomeTax() As String
            Get
                Return ResourceManager.GetString("ReturnIncomeTax", resourceCulture)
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

        Friend Shared ReadOnly Property Reverted() As String
            Get
                Return ResourceManager.GetString("Reverted", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RoleCollectionID() As String
            Get
                Return ResourceManager.GetString("RoleCollectionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RoleID() As String
            Get
                Return ResourceManager.GetString("RoleID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RoleName() As String
            Get
                Return ResourceManager.GetString("RoleName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RoleNameAlternate() As String
            Get
                Return ResourceManager.GetString("RoleNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RolePropertyCode() As String
            Get
                Return ResourceManager.GetString("RolePropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RuleID() As String
            Get
                Return ResourceManager.GetString("RuleID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RuleNumber() As String
            Get
                Return ResourceManager.GetString("RuleNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property RuleSubjectCode() As String
            Get
                Return ResourceManager.GetString("RuleSubjectCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalaryAmount() As String
            Get
                Return ResourceManager.GetString("SalaryAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalaryCalculationBasedOnMonthlyPayrollCalculation() As String
            Get
                Return ResourceManager.GetString("SalaryCalculationBasedOnMonthlyPayrollCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalaryRoundingDecimals() As String
            Get
                Return ResourceManager.GetString("SalaryRoundingDecimals", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalutationCode() As String
            Get
                Return ResourceManager.GetString("SalutationCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalutationName() As String
            Get
                Return ResourceManager.GetString("SalutationName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SalutationNameAlternate() As String
            Get
                Return ResourceManager.GetString("SalutationNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SCAmount() As String
            Get
                Return ResourceManager.GetString("SCAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SCDailyRate() As String
            Get
                Return ResourceManager.GetString("SCDailyRate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ScheduledVacationTypeCode() As String
            Get
                Return ResourceManager.GetString("ScheduledVacationTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SchoolTypeCode() As String
            Get
                Return ResourceManager.GetString("SchoolTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SchoolTypeName() As String
            Get
                Return ResourceManager.GetString("SchoolTypeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SchoolTypeNameAlternate() As String
            Get
                Return ResourceManager.GetString("SchoolTypeNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ScouterLeaveTypeID() As String
            Get
                Return ResourceManager.GetString("ScouterLeaveTypeID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SCPoints() As String
            Get
                Return ResourceManager.GetString("SCPoints", resourceCulture)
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

        Friend Shared ReadOnly Property SectorNameAlternate() As String
            Get
                Return ResourceManager.GetString("SectorNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ServerName() As String
            Get
                Return ResourceManager.GetString("ServerName", resourceCulture)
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

        Friend Shared ReadOnly Property ServiceYearsTypeID() As String
            Get
                Return ResourceManager.GetString("ServiceYearsTypeID", resourceCulture)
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

        Friend Shared ReadOnly Property ShiftCode() As String
            Get
                Return ResourceManager.GetString("ShiftCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShiftHours() As String
            Get
                Return ResourceManager.GetString("ShiftHours", resourceCulture)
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

        Friend Shared ReadOnly Property ShiftNameAlternate() As String
            Get
                Return ResourceManager.GetString("ShiftNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ShowEmployeePicturesGenderCode() As String
            Get
                Return ResourceManager.GetString("ShowEmployeePicturesGenderCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignalingRoleID() As String
            Get
                Return ResourceManager.GetString("SignalingRoleID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignatureNumber() As String
            Get
                Return ResourceManager.GetString("SignatureNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignatureOrder() As String
            Get
                Return ResourceManager.GetString("SignatureOrder", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignaturePropertyCode() As String
            Get
                Return ResourceManager.GetString("SignaturePropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SignatureReminderInterval() As String
            Get
                Return ResourceManager.GetString("SignatureReminderInterval", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SingleSignatureDuration() As String
            Get
                Return ResourceManager.GetString("SingleSignatureDuration", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SkipHours() As String
            Get
                Return ResourceManager.GetString("SkipHours", resourceCulture)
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

        Friend Shared ReadOnly Property SocialSecurityCompanyName() As String
            Get
                Return ResourceManager.GetString("SocialSecurityCompanyName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityLiaisonName() As String
            Get
                Return ResourceManager.GetString("SocialSecurityLiaisonName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityPropertyName() As String
            Get
                Return ResourceManager.GetString("SocialSecurityPropertyName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SocialSecurityPropertyNumber() As String
            Get
                Return ResourceManager.GetString("SocialSecurityPropertyNumber", resourceCulture)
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

        Friend Shared ReadOnly Property SponserCode() As String
            Get
                Return ResourceManager.GetString("SponserCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SponserName() As String
            Get
                Return ResourceManager.GetString("SponserName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SponserNameAlternate() As String
            Get
                Return ResourceManager.GetString("SponserNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SQLDatabaseName() As String
            Get
                Return ResourceManager.GetString("SQLDatabaseName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SQLInterface() As String
            Get
                Return ResourceManager.GetString("SQLInterface", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SQLServerLoginName() As String
            Get
                Return ResourceManager.GetString("SQLServerLoginName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SQLServerName() As String
            Get
                Return ResourceManager.GetString("SQLServerName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSEnrollmentDate() As String
            Get
                Return ResourceManager.GetString("SSEnrollmentDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSMember() As String
            Get
                Return ResourceManager.GetString("SSMember", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSNumber() As String
            Get
                Return ResourceManager.GetString("SSNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSReturn() As String
            Get
                Return ResourceManager.GetString("SSReturn", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSSalary() As String
            Get
                Return ResourceManager.GetString("SSSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SSTerminationCode() As String
            Get
                Return ResourceManager.GetString("SSTerminationCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartBasicSalary() As String
            Get
                Return ResourceManager.GetString("StartBasicSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartDate() As String
            Get
                Return ResourceManager.GetString("StartDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StartTime() As String
            Get
                Return ResourceManager.GetString("StartTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Student() As String
            Get
                Return ResourceManager.GetString("Student", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SwiftCode() As String
            Get
                Return ResourceManager.GetString("SwiftCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SystemCode() As String
            Get
                Return ResourceManager.GetString("SystemCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TakeDirectionFromDevice() As String
            Get
                Return ResourceManager.GetString("TakeDirectionFromDevice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Taxable() As String
            Get
                Return ResourceManager.GetString("Taxable", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TaxExemptionAmount() As String
            Get
                Return ResourceManager.GetString("TaxExemptionAmount", resourceCulture)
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

        Friend Shared ReadOnly Property TCodeSourceID() As String
            Get
                Return ResourceManager.GetString("TCodeSourceID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TemplateID() As String
            Get
                Return ResourceManager.GetString("TemplateID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminalNumber() As String
            Get
                Return ResourceManager.GetString("TerminalNumber", resourceCulture)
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

        Friend Shared ReadOnly Property TerminationReasonName() As String
            Get
                Return ResourceManager.GetString("TerminationReasonName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TerminationReasonNameAlternate() As String
            Get
                Return ResourceManager.GetString("TerminationReasonNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TextEncodingTypeID() As String
            Get
                Return ResourceManager.GetString("TextEncodingTypeID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketClassCode() As String
            Get
                Return ResourceManager.GetString("TicketClassCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketCost() As String
            Get
                Return ResourceManager.GetString("TicketCost", resourceCulture)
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

        Friend Shared ReadOnly Property TicketEntitlement() As String
            Get
                Return ResourceManager.GetString("TicketEntitlement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TicketSectorCode() As String
            Get
                Return ResourceManager.GetString("TicketSectorCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKBlocked() As String
            Get
                Return ResourceManager.GetString("TKBlocked", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKCommonRecord() As String
            Get
                Return ResourceManager.GetString("TKCommonRecord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKDate() As String
            Get
                Return ResourceManager.GetString("TKDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKDrive() As String
            Get
                Return ResourceManager.GetString("TKDrive", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKInterfaceCode() As String
            Get
                Return ResourceManager.GetString("TKInterfaceCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKInterfaceID() As String
            Get
                Return ResourceManager.GetString("TKInterfaceID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKInterfaceName() As String
            Get
                Return ResourceManager.GetString("TKInterfaceName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKInterfaceNameAlternate() As String
            Get
                Return ResourceManager.GetString("TKInterfaceNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKMaximumHours() As String
            Get
                Return ResourceManager.GetString("TKMaximumHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKNumber() As String
            Get
                Return ResourceManager.GetString("TKNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKNumber2() As String
            Get
                Return ResourceManager.GetString("TKNumber2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKNumberSize() As String
            Get
                Return ResourceManager.GetString("TKNumberSize", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKPostingDescription() As String
            Get
                Return ResourceManager.GetString("TKPostingDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKPostingID() As String
            Get
                Return ResourceManager.GetString("TKPostingID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKRecordLength() As String
            Get
                Return ResourceManager.GetString("TKRecordLength", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKRecordPosition() As String
            Get
                Return ResourceManager.GetString("TKRecordPosition", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TKShortCode() As String
            Get
                Return ResourceManager.GetString("TKShortCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalHours() As String
            Get
                Return ResourceManager.GetString("TotalHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalPay() As String
            Get
                Return ResourceManager.GetString("TotalPay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalRecordLength() As String
            Get
                Return ResourceManager.GetString("TotalRecordLength", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TotalShareMax() As String
            Get
                Return ResourceManager.GetString("TotalShareMax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TransferAmount() As String
            Get
                Return ResourceManager.GetString("TransferAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TransTypeCode() As String
            Get
                Return ResourceManager.GetString("TransTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TurnInDate() As String
            Get
                Return ResourceManager.GetString("TurnInDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property TValues() As String
            Get
                Return ResourceManager.GetString("TValues", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnclaimedWagesAccountNumber() As String
            Get
                Return ResourceManager.GetString("UnclaimedWagesAccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnclaimedWagesTValues() As String
            Get
                Return ResourceManager.GetString("UnclaimedWagesTValues", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Unemployed() As String
            Get
                Return ResourceManager.GetString("Unemployed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitCode() As String
            Get
                Return ResourceManager.GetString("UnitCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitCollectionID() As String
            Get
                Return ResourceManager.GetString("UnitCollectionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitHeadNumber() As String
            Get
                Return ResourceManager.GetString("UnitHeadNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitHeadPropertyCode() As String
            Get
                Return ResourceManager.GetString("UnitHeadPropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitID() As String
            Get
                Return ResourceManager.GetString("UnitID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitLevel() As String
            Get
                Return ResourceManager.GetString("UnitLevel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitName() As String
            Get
                Return ResourceManager.GetString("UnitName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitNameAlternate() As String
            Get
                Return ResourceManager.GetString("UnitNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnitPropertyCode() As String
            Get
                Return ResourceManager.GetString("UnitPropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UnpaidDaysSubtractedFromIndemnitySlices() As String
            Get
                Return ResourceManager.GetString("UnpaidDaysSubtractedFromIndemnitySlices", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UpdateRateMonthly() As String
            Get
                Return ResourceManager.GetString("UpdateRateMonthly", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseAlternateNames() As String
            Get
                Return ResourceManager.GetString("UseAlternateNames", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseBonuSalary() As String
            Get
                Return ResourceManager.GetString("UseBonuSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Used() As String
            Get
                Return ResourceManager.GetString("Used", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UsedInWFRequests() As String
            Get
                Return ResourceManager.GetString("UsedInWFRequests", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseEmployeeNumberAsTKNumberByDefault() As String
            Get
                Return ResourceManager.GetString("UseEmployeeNumberAsTKNumberByDefault", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseHijriDate() As String
            Get
                Return ResourceManager.GetString("UseHijriDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseInAttendanceSheet() As String
            Get
                Return ResourceManager.GetString("UseInAttendanceSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseIncomeTax() As String
            Get
                Return ResourceManager.GetString("UseIncomeTax", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseIncrementalCalculation() As String
            Get
                Return ResourceManager.GetString("UseIncrementalCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseIndemnity() As String
            Get
                Return ResourceManager.GetString("UseIndemnity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseLastIndemnitySliceVoluntaryTerminationFactor() As String
            Get
                Return ResourceManager.GetString("UseLastIndemnitySliceVoluntaryTerminationFactor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseLeaveKeys() As String
            Get
                Return ResourceManager.GetString("UseLeaveKeys", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseLevelYears() As String
            Get
                Return ResourceManager.GetString("UseLevelYears", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseMutiCurrency() As String
            Get
                Return ResourceManager.GetString("UseMutiCurrency", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UsePartialCasualOffdaysComputation() As String
            Get
                Return ResourceManager.GetString("UsePartialCasualOffdaysComputation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseRetroactiveIncreases() As String
            Get
                Return ResourceManager.GetString("UseRetroactiveIncreases", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UserName() As String
            Get
                Return ResourceManager.GetString("UserName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UserPassword() As String
            Get
                Return ResourceManager.GetString("UserPassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseSegmentedEmployeeNumbering() As String
            Get
                Return ResourceManager.GetString("UseSegmentedEmployeeNumbering", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseServiceCharge() As String
            Get
                Return ResourceManager.GetString("UseServiceCharge", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseSocialSecurity() As String
            Get
                Return ResourceManager.GetString("UseSocialSecurity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseTicketAccruals() As String
            Get
                Return ResourceManager.GetString("UseTicketAccruals", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property UseVacationAdvancePayment() As String
            Get
                Return ResourceManager.GetString("UseVacationAdvancePayment", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationAdvancePaymentLoanTypeID() As String
            Get
                Return ResourceManager.GetString("VacationAdvancePaymentLoanTypeID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationDays() As String
            Get
                Return ResourceManager.GetString("VacationDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationDaysBasedonWorkingDays() As String
            Get
                Return ResourceManager.GetString("VacationDaysBasedonWorkingDays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationEndDate() As String
            Get
                Return ResourceManager.GetString("VacationEndDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationStartDate() As String
            Get
                Return ResourceManager.GetString("VacationStartDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationSymbol() As String
            Get
                Return ResourceManager.GetString("VacationSymbol", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationTypeCode() As String
            Get
                Return ResourceManager.GetString("VacationTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationTypeCollectionID() As String
            Get
                Return ResourceManager.GetString("VacationTypeCollectionID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationTypeName() As String
            Get
                Return ResourceManager.GetString("VacationTypeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VacationTypeNameAlternate() As String
            Get
                Return ResourceManager.GetString("VacationTypeNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Voluntary() As String
            Get
                Return ResourceManager.GetString("Voluntary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VoluntaryTerminationFactor() As String
            Get
                Return ResourceManager.GetString("VoluntaryTerminationFactor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VouchDifferenceAccountNumber() As String
            Get
                Return ResourceManager.GetString("VouchDifferenceAccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VoucherTypeCode() As String
            Get
                Return ResourceManager.GetString("VoucherTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VouchTypeCode() As String
            Get
                Return ResourceManager.GetString("VouchTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WagesReceivableAccountNumber() As String
            Get
                Return ResourceManager.GetString("WagesReceivableAccountNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningDate() As String
            Get
                Return ResourceManager.GetString("WarningDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningReasonCode() As String
            Get
                Return ResourceManager.GetString("WarningReasonCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningReasonName() As String
            Get
                Return ResourceManager.GetString("WarningReasonName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningReasonNameAlternate() As String
            Get
                Return ResourceManager.GetString("WarningReasonNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningTypeCode() As String
            Get
                Return ResourceManager.GetString("WarningTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningTypeName() As String
            Get
                Return ResourceManager.GetString("WarningTypeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WarningTypeNameAlternate() As String
            Get
                Return ResourceManager.GetString("WarningTypeNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WeekendDay() As String
            Get
                Return ResourceManager.GetString("WeekendDay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WeeklyWorkingHours() As String
            Get
                Return ResourceManager.GetString("WeeklyWorkingHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFForwardEndDate() As String
            Get
                Return ResourceManager.GetString("WFForwardEndDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFForwardStartDate() As String
            Get
                Return ResourceManager.GetString("WFForwardStartDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFForwardToEmployeeNumber() As String
            Get
                Return ResourceManager.GetString("WFForwardToEmployeeNumber", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFForwardToPropertyCode() As String
            Get
                Return ResourceManager.GetString("WFForwardToPropertyCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WFRequestID() As String
            Get
                Return ResourceManager.GetString("WFRequestID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkflowLoginName() As String
            Get
                Return ResourceManager.GetString("WorkflowLoginName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkingHours() As String
            Get
                Return ResourceManager.GetString("WorkingHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkPermitCode() As String
            Get
                Return ResourceManager.GetString("WorkPermitCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkPermitName() As String
            Get
                Return ResourceManager.GetString("WorkPermitName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property WorkPermitNameAlternate() As String
            Get
                Return ResourceManager.GetString("WorkPermitNameAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property XHRate() As String
            Get
                Return ResourceManager.GetString("XHRate", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
