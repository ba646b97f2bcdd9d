Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Friend Class Lexicon

        Friend Shared ReadOnly Property CalculationDetails() As String
            Get
                Return ResourceManager.GetString("CalculationDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CalculationOptions() As String
            Get
                Return ResourceManager.GetString("CalculationOptions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanApprove() As String
            Get
                Return ResourceManager.GetString("CanApprove", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanBeEnteredFromAttendanceSheet() As String
            Get
                Return ResourceManager.GetString("CanBeEnteredFromAttendanceSheet", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanBlockHR() As String
            Get
                Return ResourceManager.GetString("CanBlockHR", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanBlockHumanResources() As String
            Get
                Return ResourceManager.GetString("CanBlockHumanResources", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanBlockTimekeeping() As String
            Get
                Return ResourceManager.GetString("CanBlockTimekeeping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanBlockTK() As String
            Get
                Return ResourceManager.GetString("CanBlockTK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Cancel() As String
            Get
                Return ResourceManager.GetString("Cancel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CancelApprove() As String
            Get
                Return ResourceManager.GetString("CancelApprove", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CancelApproved() As String
            Get
                Return ResourceManager.GetString("CancelApproved", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CancelApprovedMsg() As String
            Get
                Return ResourceManager.GetString("CancelApprovedMsg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CancelCalculate() As String
            Get
                Return ResourceManager.GetString("CancelCalculate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CancelCalculation() As String
            Get
                Return ResourceManager.GetString("CancelCalculation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CancelCashPayement() As String
            Get
                Return ResourceManager.GetString("CancelCashPayement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CancelPost() As String
            Get
                Return ResourceManager.GetString("CancelPost", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CancelPoste() As String
            Get
                Return ResourceManager.GetString("CancelPoste", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CancelPosteMessage() As String
            Get
                Return ResourceManager.GetString("CancelPosteMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanCreditOffDay() As String
            Get
                Return ResourceManager.GetString("CanCreditOffDay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanCreditPublicHoliday() As String
            Get
                Return ResourceManager.GetString("CanCreditPublicHoliday", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanEditArchivedEmployees() As String
            Get
                Return ResourceManager.GetString("CanEditArchivedEmployees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanEditAttendanceHours() As String
            Get
                Return ResourceManager.GetString("CanEditAttendanceHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanEditVacations() As String
            Get
                Return ResourceManager.GetString("CanEditVacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanEditVacationsUsedInWF() As String
            Get
                Return ResourceManager.GetString("CanEditVacationsUsedInWF", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanPerformBlockedTransactions() As String
            Get
                Return ResourceManager.GetString("CanPerformBlockedTransactions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanPostOvertime() As String
            Get
                Return ResourceManager.GetString("CanPostOvertime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanPostVacations() As String
            Get
                Return ResourceManager.GetString("CanPostVacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanSaveEmployeePicture() As String
            Get
                Return ResourceManager.GetString("CanSaveEmployeePicture", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CantAddChildSubject() As String
            Get
                Return ResourceManager.GetString("CantAddChildSubject", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CantAddChildUnit() As String
            Get
                Return ResourceManager.GetString("CantAddChildUnit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CantAddNewUnit() As String
            Get
                Return ResourceManager.GetString("CantAddNewUnit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CanTerminate() As String
            Get
                Return ResourceManager.GetString("CanTerminate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CaptureDataInterval() As String
            Get
                Return ResourceManager.GetString("CaptureDataInterval", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Cash() As String
            Get
                Return ResourceManager.GetString("Cash", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CashAllowane() As String
            Get
                Return ResourceManager.GetString("CashAllowane", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CashAmountMustBeLessOrEqualToRemaningAmount() As String
            Get
                Return ResourceManager.GetString("CashAmountMustBeLessOrEqualToRemaningAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CASHBANK() As String
            Get
                Return ResourceManager.GetString("CASHBANK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CashBankBranchCode() As String
            Get
                Return ResourceManager.GetString("CashBankBranchCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CashPaidAmount() As String
            Get
                Return ResourceManager.GetString("CashPaidAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CashPaidAmountReport() As String
            Get
                Return ResourceManager.GetString("CashPaidAmountReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CashPayments() As String
            Get
                Return ResourceManager.GetString("CashPayments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CashPayRollList() As String
            Get
                Return ResourceManager.GetString("CashPayRollList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CashSalary() As String
            Get
                Return ResourceManager.GetString("CashSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Casual() As String
            Get
                Return ResourceManager.GetString("Casual", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Categories() As String
            Get
                Return ResourceManager.GetString("Categories", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Category() As String
            Get
                Return ResourceManager.GetString("Category", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CategoryCode() As String
            Get
                Return ResourceManager.GetString("CategoryCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CategoryName() As String
            Get
                Return ResourceManager.GetString("CategoryName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CellOption() As String
            Get
                Return ResourceManager.GetString("CellOption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Certified() As String
            Get
                Return ResourceManager.GetString("Certified", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Change() As String
            Get
                Return ResourceManager.GetString("Change", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChangeAmmount() As String
            Get
                Return ResourceManager.GetString("ChangeAmmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChangeAmount() As String
            Get
                Return ResourceManager.GetString("ChangeAmount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Changed() As String
            Get
                Return ResourceManager.GetString("Changed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChangedToState() As String
            Get
                Return ResourceManager.GetString("ChangedToState", resourceCulture)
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

        Friend Shared ReadOnly Property ChangeFrom() As String
            Get
                Return ResourceManager.GetString("ChangeFrom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChangePersonalInformationsRequest() As String
            Get
                Return ResourceManager.GetString("ChangePersonalInformationsRequest", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChangesDuringThisMonth() As String
            Get
                Return ResourceManager.GetString("ChangesDuringThisMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChangeToStateCode() As String
            Get
                Return ResourceManager.GetString("ChangeToStateCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChangeType() As String
            Get
                Return ResourceManager.GetString("ChangeType", resourceCulture)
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

        Friend Shared ReadOnly Property CheckBankBrachCode() As String
            Get
                Return ResourceManager.GetString("CheckBankBrachCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckInDate() As String
            Get
                Return ResourceManager.GetString("CheckInDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckIsAttached() As String
            Get
                Return ResourceManager.GetString("CheckIsAttached", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckList() As String
            Get
                Return ResourceManager.GetString("CheckList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckListCode() As String
            Get
                Return ResourceManager.GetString("CheckListCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckListName() As String
            Get
                Return ResourceManager.GetString("CheckListName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckOutDate() As String
            Get
                Return ResourceManager.GetString("CheckOutDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CheckPayments() As String
            Get
                Return ResourceManager.GetString("CheckPayments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChildMaxCount() As String
            Get
                Return ResourceManager.GetString("ChildMaxCount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChildName() As String
            Get
                Return ResourceManager.GetString("ChildName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChildTicket() As String
            Get
                Return ResourceManager.GetString("ChildTicket", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ChildTickets() As String
            Get
                Return ResourceManager.GetString("ChildTickets", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property City() As String
            Get
                Return ResourceManager.GetString("City", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Class_() As String
            Get
                Return ResourceManager.GetString("Class_", resourceCulture)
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

        Friend Shared ReadOnly Property ClearAttendance() As String
            Get
                Return ResourceManager.GetString("ClearAttendance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClearCareerMovements() As String
            Get
                Return ResourceManager.GetString("ClearCareerMovements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClearEmployeeDeductions() As String
            Get
                Return ResourceManager.GetString("ClearEmployeeDeductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClearEmployeeMonthlyPayrollCalculatedData() As String
            Get
                Return ResourceManager.GetString("ClearEmployeeMonthlyPayrollCalculatedData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClearEmployeePreviousCalculationData() As String
            Get
                Return ResourceManager.GetString("ClearEmployeePreviousCalculationData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClearEmployeeVacationBalances() As String
            Get
                Return ResourceManager.GetString("ClearEmployeeVacationBalances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClearMedicalInsuranceProfile() As String
            Get
                Return ResourceManager.GetString("ClearMedicalInsuranceProfile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClearPayRoll() As String
            Get
                Return ResourceManager.GetString("ClearPayRoll", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClearProbationPeriodEvaluation() As String
            Get
                Return ResourceManager.GetString("ClearProbationPeriodEvaluation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClearVacations() As String
            Get
                Return ResourceManager.GetString("ClearVacations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClockWait() As String
            Get
                Return ResourceManager.GetString("ClockWait", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Close() As String
            Get
                Return ResourceManager.GetString("Close", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CloseBalance() As String
            Get
                Return ResourceManager.GetString("CloseBalance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Closed() As String
            Get
                Return ResourceManager.GetString("Closed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClosedBalance() As String
            Get
                Return ResourceManager.GetString("ClosedBalance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CloseMonth() As String
            Get
                Return ResourceManager.GetString("CloseMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ClusterCode() As String
            Get
                Return ResourceManager.GetString("ClusterCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Code() As String
            Get
                Return ResourceManager.GetString("Code", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CollectionName() As String
            Get
                Return ResourceManager.GetString("CollectionName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Comments() As String
            Get
                Return ResourceManager.GetString("Comments", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CommonCode() As String
            Get
                Return ResourceManager.GetString("CommonCode", resourceCulture)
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

        Friend Shared ReadOnly Property CompetencyIdenticators() As String
            Get
                Return ResourceManager.GetString("CompetencyIdenticators", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ComputedFields() As String
            Get
                Return ResourceManager.GetString("ComputedFields", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Condition() As String
            Get
                Return ResourceManager.GetString("Condition", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConfirmationMessage() As String
            Get
                Return ResourceManager.GetString("ConfirmationMessage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConfirmPassword() As String
            Get
                Return ResourceManager.GetString("ConfirmPassword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Consumed() As String
            Get
                Return ResourceManager.GetString("Consumed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConsumedThisMonth() As String
            Get
                Return ResourceManager.GetString("ConsumedThisMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContactType() As String
            Get
                Return ResourceManager.GetString("ContactType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Contract() As String
            Get
                Return ResourceManager.GetString("Contract", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractAllowances() As String
            Get
                Return ResourceManager.GetString("ContractAllowances", resourceCulture)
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

        Friend Shared ReadOnly Property ContractMaritalState() As String
            Get
                Return ResourceManager.GetString("ContractMaritalState", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractMaritalStateChange() As String
            Get
                Return ResourceManager.GetString("ContractMaritalStateChange", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractMaritalStatus() As String
            Get
                Return ResourceManager.GetString("ContractMaritalStatus", resourceCulture)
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

        Friend Shared ReadOnly Property ContractStartDate() As String
            Get
                Return ResourceManager.GetString("ContractStartDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractTypeDetails() As String
            Get
                Return ResourceManager.GetString("ContractTypeDetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContractTypes() As String
            Get
                Return ResourceManager.GetString("ContractTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ConvertToOverTime() As String
            Get
                Return ResourceManager.GetString("ConvertToOverTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copoybostatisticmapping() As String
            Get
                Return ResourceManager.GetString("Copoybostatisticmapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Coptklocation() As String
            Get
                Return ResourceManager.GetString("Coptklocation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copy() As String
            Get
                Return ResourceManager.GetString("Copy", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyAdminUnit() As String
            Get
                Return ResourceManager.GetString("CopyAdminUnit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyAdminUnitLevel() As String
            Get
                Return ResourceManager.GetString("CopyAdminUnitLevel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyAllowance() As String
            Get
                Return ResourceManager.GetString("CopyAllowance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyBank() As String
            Get
                Return ResourceManager.GetString("CopyBank", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyBankBranch() As String
            Get
                Return ResourceManager.GetString("CopyBankBranch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyboaccount() As String
            Get
                Return ResourceManager.GetString("Copyboaccount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyboallowancemapping() As String
            Get
                Return ResourceManager.GetString("Copyboallowancemapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copybodeductionmapping() As String
            Get
                Return ResourceManager.GetString("Copybodeductionmapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyboduesalarymapping() As String
            Get
                Return ResourceManager.GetString("Copyboduesalarymapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyboindemnitymapping() As String
            Get
                Return ResourceManager.GetString("Copyboindemnitymapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopybonussalaryRule() As String
            Get
                Return ResourceManager.GetString("CopybonussalaryRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copybostatisticmapping() As String
            Get
                Return ResourceManager.GetString("Copybostatisticmapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copybotcodesetup() As String
            Get
                Return ResourceManager.GetString("Copybotcodesetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyboticketmapping() As String
            Get
                Return ResourceManager.GetString("Copyboticketmapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copybovacationtypemapping() As String
            Get
                Return ResourceManager.GetString("Copybovacationtypemapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copybovouchertypesetup() As String
            Get
                Return ResourceManager.GetString("Copybovouchertypesetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyContractType() As String
            Get
                Return ResourceManager.GetString("CopyContractType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copycostitem() As String
            Get
                Return ResourceManager.GetString("Copycostitem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copycoursestate() As String
            Get
                Return ResourceManager.GetString("Copycoursestate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyCustodyItem() As String
            Get
                Return ResourceManager.GetString("CopyCustodyItem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyCustomeDataSource() As String
            Get
                Return ResourceManager.GetString("CopyCustomeDataSource", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyCustomReport() As String
            Get
                Return ResourceManager.GetString("CopyCustomReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyCustomReportComputedField() As String
            Get
                Return ResourceManager.GetString("CopyCustomReportComputedField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyDeduction() As String
            Get
                Return ResourceManager.GetString("CopyDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyDegree() As String
            Get
                Return ResourceManager.GetString("CopyDegree", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyemailrule() As String
            Get
                Return ResourceManager.GetString("Copyemailrule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyEmployee() As String
            Get
                Return ResourceManager.GetString("CopyEmployee", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyemployeerecognitions() As String
            Get
                Return ResourceManager.GetString("Copyemployeerecognitions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property copyemployeesuspensions() As String
            Get
                Return ResourceManager.GetString("copyemployeesuspensions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyemployeetype() As String
            Get
                Return ResourceManager.GetString("Copyemployeetype", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyEmployeeWarnings() As String
            Get
                Return ResourceManager.GetString("CopyEmployeeWarnings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyEmploymentChecklist() As String
            Get
                Return ResourceManager.GetString("CopyEmploymentChecklist", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyEventRule() As String
            Get
                Return ResourceManager.GetString("CopyEventRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyEventRuleNotification() As String
            Get
                Return ResourceManager.GetString("CopyEventRuleNotification", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyeventtype() As String
            Get
                Return ResourceManager.GetString("Copyeventtype", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyFund() As String
            Get
                Return ResourceManager.GetString("CopyFund", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copygrade() As String
            Get
                Return ResourceManager.GetString("Copygrade", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copygradelevel() As String
            Get
                Return ResourceManager.GetString("Copygradelevel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyHealthState() As String
            Get
                Return ResourceManager.GetString("CopyHealthState", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyHirePoint() As String
            Get
                Return ResourceManager.GetString("CopyHirePoint", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyHireSource() As String
            Get
                Return ResourceManager.GetString("CopyHireSource", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyIncomeTaxExemptionType() As String
            Get
                Return ResourceManager.GetString("CopyIncomeTaxExemptionType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyIncomeTaxFamilyExemption() As String
            Get
                Return ResourceManager.GetString("CopyIncomeTaxFamilyExemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyIncomeTaxPersonalExemption() As String
            Get
                Return ResourceManager.GetString("CopyIncomeTaxPersonalExemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyIncomeTaxRule() As String
            Get
                Return ResourceManager.GetString("CopyIncomeTaxRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyIncomeTaxSalaryExemption() As String
            Get
                Return ResourceManager.GetString("CopyIncomeTaxSalaryExemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyIncomeTaxSlice() As String
            Get
                Return ResourceManager.GetString("CopyIncomeTaxSlice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyIncomeTaxSpecialExemption() As String
            Get
                Return ResourceManager.GetString("CopyIncomeTaxSpecialExemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyIndemnityRule() As String
            Get
                Return ResourceManager.GetString("CopyIndemnityRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyLanguage() As String
            Get
                Return ResourceManager.GetString("CopyLanguage", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyleavetype() As String
            Get
                Return ResourceManager.GetString("Copyleavetype", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyLoanType() As String
            Get
                Return ResourceManager.GetString("CopyLoanType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copymainbank() As String
            Get
                Return ResourceManager.GetString("Copymainbank", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyMIClass() As String
            Get
                Return ResourceManager.GetString("CopyMIClass", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyMovementReason() As String
            Get
                Return ResourceManager.GetString("CopyMovementReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyNotificationRule() As String
            Get
                Return ResourceManager.GetString("CopyNotificationRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyOccupation() As String
            Get
                Return ResourceManager.GetString("CopyOccupation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyOfficialDocumentType() As String
            Get
                Return ResourceManager.GetString("CopyOfficialDocumentType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyoverallevaluation() As String
            Get
                Return ResourceManager.GetString("Copyoverallevaluation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copypermissiongroup() As String
            Get
                Return ResourceManager.GetString("Copypermissiongroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyproperty() As String
            Get
                Return ResourceManager.GetString("Copyproperty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyPropertyAllowance() As String
            Get
                Return ResourceManager.GetString("CopyPropertyAllowance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copypropertycurrency() As String
            Get
                Return ResourceManager.GetString("Copypropertycurrency", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyPropertyDeduction() As String
            Get
                Return ResourceManager.GetString("CopyPropertyDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copypublicholiday() As String
            Get
                Return ResourceManager.GetString("Copypublicholiday", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyRecognitionReason() As String
            Get
                Return ResourceManager.GetString("CopyRecognitionReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyReligion() As String
            Get
                Return ResourceManager.GetString("CopyReligion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyrole() As String
            Get
                Return ResourceManager.GetString("Copyrole", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopySalutation() As String
            Get
                Return ResourceManager.GetString("CopySalutation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopySchoolType() As String
            Get
                Return ResourceManager.GetString("CopySchoolType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopySCPointRule() As String
            Get
                Return ResourceManager.GetString("CopySCPointRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copysocialsecurityexemption() As String
            Get
                Return ResourceManager.GetString("Copysocialsecurityexemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopySponser() As String
            Get
                Return ResourceManager.GetString("CopySponser", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopySSShareRule() As String
            Get
                Return ResourceManager.GetString("CopySSShareRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopySSShareType() As String
            Get
                Return ResourceManager.GetString("CopySSShareType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyStaffHousing() As String
            Get
                Return ResourceManager.GetString("CopyStaffHousing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyTaxSlice() As String
            Get
                Return ResourceManager.GetString("CopyTaxSlice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyTerminationReason() As String
            Get
                Return ResourceManager.GetString("CopyTerminationReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyticketclass() As String
            Get
                Return ResourceManager.GetString("Copyticketclass", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copyticketsector() As String
            Get
                Return ResourceManager.GetString("Copyticketsector", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copytkdevice() As String
            Get
                Return ResourceManager.GetString("Copytkdevice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyTKInterface() As String
            Get
                Return ResourceManager.GetString("CopyTKInterface", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copytklocation() As String
            Get
                Return ResourceManager.GetString("Copytklocation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyTKRecord() As String
            Get
                Return ResourceManager.GetString("CopyTKRecord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyTKShift() As String
            Get
                Return ResourceManager.GetString("CopyTKShift", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copytrcours() As String
            Get
                Return ResourceManager.GetString("Copytrcours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copytrinstitute() As String
            Get
                Return ResourceManager.GetString("Copytrinstitute", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copytrsubject() As String
            Get
                Return ResourceManager.GetString("Copytrsubject", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copytutor() As String
            Get
                Return ResourceManager.GetString("Copytutor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyUser() As String
            Get
                Return ResourceManager.GetString("CopyUser", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyVacationType() As String
            Get
                Return ResourceManager.GetString("CopyVacationType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyWarningReason() As String
            Get
                Return ResourceManager.GetString("CopyWarningReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyWarningType() As String
            Get
                Return ResourceManager.GetString("CopyWarningType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copywfemailtemplate() As String
            Get
                Return ResourceManager.GetString("Copywfemailtemplate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Copywfemailtemplaterule() As String
            Get
                Return ResourceManager.GetString("Copywfemailtemplaterule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyWFRequestType() As String
            Get
                Return ResourceManager.GetString("CopyWFRequestType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CopyWorkPermit() As String
            Get
                Return ResourceManager.GetString("CopyWorkPermit", resourceCulture)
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

        Friend Shared ReadOnly Property CostItem() As String
            Get
                Return ResourceManager.GetString("CostItem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Costitemdetails() As String
            Get
                Return ResourceManager.GetString("Costitemdetails", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CostItems() As String
            Get
                Return ResourceManager.GetString("CostItems", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CostMode() As String
            Get
                Return ResourceManager.GetString("CostMode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Count() As String
            Get
                Return ResourceManager.GetString("Count", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property COUNTDIFF() As String
            Get
                Return ResourceManager.GetString("COUNTDIFF", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Country() As String
            Get
                Return ResourceManager.GetString("Country", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CountryCode() As String
            Get
                Return ResourceManager.GetString("CountryCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property CountryExchangeRate() As String
            Get
                Return ResourceManager.GetString("CountryExchangeRate", resourceCulture)
            End Get
        End Property

    End Class
End Namespace
