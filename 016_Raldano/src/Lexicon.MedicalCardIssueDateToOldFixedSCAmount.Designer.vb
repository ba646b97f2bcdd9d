Namespace My.Resources
Partial Friend Class Lexicon

    Friend Shared ReadOnly Property MedicalCardIssueDate() As String
        Get
            Return ResourceManager.GetString("MedicalCardIssueDate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MedicalCheckupRequired() As String
        Get
            Return ResourceManager.GetString("MedicalCheckupRequired", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MedicalExpensesMax() As String
        Get
            Return ResourceManager.GetString("MedicalExpensesMax", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MedicalIns_Cover() As String
        Get
            Return ResourceManager.GetString("MedicalIns_Cover", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MedicalInsNo() As String
        Get
            Return ResourceManager.GetString("MedicalInsNo", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MedicalInsurance() As String
        Get
            Return ResourceManager.GetString("MedicalInsurance", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MedicalInsuranceClass() As String
        Get
            Return ResourceManager.GetString("MedicalInsuranceClass", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MedicalInsuranceClasses() As String
        Get
            Return ResourceManager.GetString("MedicalInsuranceClasses", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MedicalInsuranceMembers() As String
        Get
            Return ResourceManager.GetString("MedicalInsuranceMembers", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MedicalInsuranceMemberShipList() As String
        Get
            Return ResourceManager.GetString("MedicalInsuranceMemberShipList", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MedicalInsuranceNumber() As String
        Get
            Return ResourceManager.GetString("MedicalInsuranceNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MedicalInsuranceParameter() As String
        Get
            Return ResourceManager.GetString("MedicalInsuranceParameter", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Member() As String
        Get
            Return ResourceManager.GetString("Member", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MemberName() As String
        Get
            Return ResourceManager.GetString("MemberName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Menu() As String
        Get
            Return ResourceManager.GetString("Menu", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuRights() As String
        Get
            Return ResourceManager.GetString("MenuRights", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuRightsByGroup() As String
        Get
            Return ResourceManager.GetString("MenuRightsByGroup", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuRightsByRoles() As String
        Get
            Return ResourceManager.GetString("MenuRightsByRoles", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuRightsByUser() As String
        Get
            Return ResourceManager.GetString("MenuRightsByUser", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MenuRightsDescription() As String
        Get
            Return ResourceManager.GetString("MenuRightsDescription", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MessageTime() As String
        Get
            Return ResourceManager.GetString("MessageTime", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MIClass() As String
        Get
            Return ResourceManager.GetString("MIClass", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MIClass_() As String
        Get
            Return ResourceManager.GetString("MIClass_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MIClassCode() As String
        Get
            Return ResourceManager.GetString("MIClassCode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Miclassdetails() As String
        Get
            Return ResourceManager.GetString("Miclassdetails", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MIClassNameAlternate() As String
        Get
            Return ResourceManager.GetString("MIClassNameAlternate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MIClassReport() As String
        Get
            Return ResourceManager.GetString("MIClassReport", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MIMember() As String
        Get
            Return ResourceManager.GetString("MIMember", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MIMemberShipCertification() As String
        Get
            Return ResourceManager.GetString("MIMemberShipCertification", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MIMemberShipListByMonth() As String
        Get
            Return ResourceManager.GetString("MIMemberShipListByMonth", resourceCulture)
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

    Friend Shared ReadOnly Property MinimumPay() As String
        Get
            Return ResourceManager.GetString("MinimumPay", resourceCulture)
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

    Friend Shared ReadOnly Property MinimumSSSalary() As String
        Get
            Return ResourceManager.GetString("MinimumSSSalary", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MinimumWage() As String
        Get
            Return ResourceManager.GetString("MinimumWage", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MinistryOfLaborNumber() As String
        Get
            Return ResourceManager.GetString("MinistryOfLaborNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MINPAY() As String
        Get
            Return ResourceManager.GetString("MINPAY", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Miscellaneous() As String
        Get
            Return ResourceManager.GetString("Miscellaneous", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MissingTicketClass() As String
        Get
            Return ResourceManager.GetString("MissingTicketClass", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MissingTicketCost() As String
        Get
            Return ResourceManager.GetString("MissingTicketCost", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MissingTicketSector() As String
        Get
            Return ResourceManager.GetString("MissingTicketSector", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MobileNumber() As String
        Get
            Return ResourceManager.GetString("MobileNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ModifyBankTransfer() As String
        Get
            Return ResourceManager.GetString("ModifyBankTransfer", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property ModifySalaries() As String
        Get
            Return ResourceManager.GetString("ModifySalaries", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MOLNumber() As String
        Get
            Return ResourceManager.GetString("MOLNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Month() As String
        Get
            Return ResourceManager.GetString("Month", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthCalendarDays() As String
        Get
            Return ResourceManager.GetString("MonthCalendarDays", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthCloseSuccessfully() As String
        Get
            Return ResourceManager.GetString("MonthCloseSuccessfully", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthCount() As String
        Get
            Return ResourceManager.GetString("MonthCount", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthCutOffDay() As String
        Get
            Return ResourceManager.GetString("MonthCutOffDay", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthDaysAdjustment() As String
        Get
            Return ResourceManager.GetString("MonthDaysAdjustment", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthDaysMode() As String
        Get
            Return ResourceManager.GetString("MonthDaysMode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthDaysModeCode() As String
        Get
            Return ResourceManager.GetString("MonthDaysModeCode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyAccruedVacations() As String
        Get
            Return ResourceManager.GetString("MonthlyAccruedVacations", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyAllowances() As String
        Get
            Return ResourceManager.GetString("MonthlyAllowances", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyAttendanceSummary() As String
        Get
            Return ResourceManager.GetString("MonthlyAttendanceSummary", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyAutoCredit() As String
        Get
            Return ResourceManager.GetString("MonthlyAutoCredit", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyBasicSalary() As String
        Get
            Return ResourceManager.GetString("MonthlyBasicSalary", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyCityLedger() As String
        Get
            Return ResourceManager.GetString("MonthlyCityLedger", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyClosure() As String
        Get
            Return ResourceManager.GetString("MonthlyClosure", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyDeducations() As String
        Get
            Return ResourceManager.GetString("MonthlyDeducations", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyEmployeeLog() As String
        Get
            Return ResourceManager.GetString("MonthlyEmployeeLog", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyEmployerContribution() As String
        Get
            Return ResourceManager.GetString("MonthlyEmployerContribution", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyEmployerShares() As String
        Get
            Return ResourceManager.GetString("MonthlyEmployerShares", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyException() As String
        Get
            Return ResourceManager.GetString("MonthlyException", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyIncomeTax() As String
        Get
            Return ResourceManager.GetString("MonthlyIncomeTax", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyIncomeTaxCalculation() As String
        Get
            Return ResourceManager.GetString("MonthlyIncomeTaxCalculation", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Monthlylaborsheet() As String
        Get
            Return ResourceManager.GetString("Monthlylaborsheet", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyLeaves() As String
        Get
            Return ResourceManager.GetString("MonthlyLeaves", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyOvertime() As String
        Get
            Return ResourceManager.GetString("MonthlyOvertime", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyOvertimeHours() As String
        Get
            Return ResourceManager.GetString("MonthlyOvertimeHours", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyPaidVacations() As String
        Get
            Return ResourceManager.GetString("MonthlyPaidVacations", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyPayment() As String
        Get
            Return ResourceManager.GetString("MonthlyPayment", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyPaymentReport() As String
        Get
            Return ResourceManager.GetString("MonthlyPaymentReport", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyPayrollList() As String
        Get
            Return ResourceManager.GetString("MonthlyPayrollList", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyPayRollManagement() As String
        Get
            Return ResourceManager.GetString("MonthlyPayRollManagement", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyPayRollManagements() As String
        Get
            Return ResourceManager.GetString("MonthlyPayRollManagements", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyPayrollReconciliation() As String
        Get
            Return ResourceManager.GetString("MonthlyPayrollReconciliation", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyPayrollSheet() As String
        Get
            Return ResourceManager.GetString("MonthlyPayrollSheet", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyPendingHours() As String
        Get
            Return ResourceManager.GetString("MonthlyPendingHours", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlySignature() As String
        Get
            Return ResourceManager.GetString("MonthlySignature", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyStaffAttendance() As String
        Get
            Return ResourceManager.GetString("MonthlyStaffAttendance", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyStaffAttendanceDetails() As String
        Get
            Return ResourceManager.GetString("MonthlyStaffAttendanceDetails", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlySubstractiveHours() As String
        Get
            Return ResourceManager.GetString("MonthlySubstractiveHours", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlySubtractiveHours() As String
        Get
            Return ResourceManager.GetString("MonthlySubtractiveHours", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthlyWorkingDays() As String
        Get
            Return ResourceManager.GetString("MonthlyWorkingDays", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthPayrollDays() As String
        Get
            Return ResourceManager.GetString("MonthPayrollDays", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthsPerTicket() As String
        Get
            Return ResourceManager.GetString("MonthsPerTicket", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthsPerTicketEntitlement() As String
        Get
            Return ResourceManager.GetString("MonthsPerTicketEntitlement", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MonthVacationDays() As String
        Get
            Return ResourceManager.GetString("MonthVacationDays", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property more() As String
        Get
            Return ResourceManager.GetString("more", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MotherName() As String
        Get
            Return ResourceManager.GetString("MotherName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Move() As String
        Get
            Return ResourceManager.GetString("Move", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Movement() As String
        Get
            Return ResourceManager.GetString("Movement", resourceCulture)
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

    Friend Shared ReadOnly Property MovementReason() As String
        Get
            Return ResourceManager.GetString("MovementReason", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MovementReasonCode() As String
        Get
            Return ResourceManager.GetString("MovementReasonCode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MovementReasonDetails() As String
        Get
            Return ResourceManager.GetString("MovementReasonDetails", resourceCulture)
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

    Friend Shared ReadOnly Property Movementreasons() As String
        Get
            Return ResourceManager.GetString("Movementreasons", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Movements() As String
        Get
            Return ResourceManager.GetString("Movements", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MovementType() As String
        Get
            Return ResourceManager.GetString("MovementType", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MovementTypes() As String
        Get
            Return ResourceManager.GetString("MovementTypes", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Moveto() As String
        Get
            Return ResourceManager.GetString("Moveto", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MovmentDetails() As String
        Get
            Return ResourceManager.GetString("MovmentDetails", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MovmentType() As String
        Get
            Return ResourceManager.GetString("MovmentType", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MovmentValue() As String
        Get
            Return ResourceManager.GetString("MovmentValue", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MovmentValueFrom() As String
        Get
            Return ResourceManager.GetString("MovmentValueFrom", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MovmentValueTo() As String
        Get
            Return ResourceManager.GetString("MovmentValueTo", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MTD() As String
        Get
            Return ResourceManager.GetString("MTD", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property MultiplyAODaysbyORate() As String
        Get
            Return ResourceManager.GetString("MultiplyAODaysbyORate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Name() As String
        Get
            Return ResourceManager.GetString("Name", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Name_() As String
        Get
            Return ResourceManager.GetString("Name_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NameAlternate() As String
        Get
            Return ResourceManager.GetString("NameAlternate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property National_() As String
        Get
            Return ResourceManager.GetString("National_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Nationality() As String
        Get
            Return ResourceManager.GetString("Nationality", resourceCulture)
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

    Friend Shared ReadOnly Property Nationlity() As String
        Get
            Return ResourceManager.GetString("Nationlity", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NegativeSalarynotTransferred() As String
        Get
            Return ResourceManager.GetString("NegativeSalarynotTransferred", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NegativeSalaryTransfer() As String
        Get
            Return ResourceManager.GetString("NegativeSalaryTransfer", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Net() As String
        Get
            Return ResourceManager.GetString("Net", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NetPayments() As String
        Get
            Return ResourceManager.GetString("NetPayments", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NetSal_() As String
        Get
            Return ResourceManager.GetString("NetSal_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NetSalary() As String
        Get
            Return ResourceManager.GetString("NetSalary", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NetSalary_() As String
        Get
            Return ResourceManager.GetString("NetSalary_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NetSalary__() As String
        Get
            Return ResourceManager.GetString("NetSalary__", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NetSalaryAccount() As String
        Get
            Return ResourceManager.GetString("NetSalaryAccount", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NetSalaryAccountNumber() As String
        Get
            Return ResourceManager.GetString("NetSalaryAccountNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NetSalaryPayable() As String
        Get
            Return ResourceManager.GetString("NetSalaryPayable", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NetSalaryReport_() As String
        Get
            Return ResourceManager.GetString("NetSalaryReport_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewAdminUnit() As String
        Get
            Return ResourceManager.GetString("NewAdminUnit", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewAllowanceAmount() As String
        Get
            Return ResourceManager.GetString("NewAllowanceAmount", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewAmount() As String
        Get
            Return ResourceManager.GetString("NewAmount", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewBankTransfer() As String
        Get
            Return ResourceManager.GetString("NewBankTransfer", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewBasicSalary() As String
        Get
            Return ResourceManager.GetString("NewBasicSalary", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewBonusEligibility() As String
        Get
            Return ResourceManager.GetString("NewBonusEligibility", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewContractMaritalState() As String
        Get
            Return ResourceManager.GetString("NewContractMaritalState", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewEligibleForBonus() As String
        Get
            Return ResourceManager.GetString("NewEligibleForBonus", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewEmployee() As String
        Get
            Return ResourceManager.GetString("NewEmployee", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewEmployeeNumber() As String
        Get
            Return ResourceManager.GetString("NewEmployeeNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewEmployees() As String
        Get
            Return ResourceManager.GetString("NewEmployees", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewEmployeesInTheMonth() As String
        Get
            Return ResourceManager.GetString("NewEmployeesInTheMonth", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewEmployeesRecord() As String
        Get
            Return ResourceManager.GetString("NewEmployeesRecord", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewFixedSCAmount() As String
        Get
            Return ResourceManager.GetString("NewFixedSCAmount", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewGrade() As String
        Get
            Return ResourceManager.GetString("NewGrade", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewHireRequest() As String
        Get
            Return ResourceManager.GetString("NewHireRequest", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewHireRequestReport() As String
        Get
            Return ResourceManager.GetString("NewHireRequestReport", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewHireRequestSummary() As String
        Get
            Return ResourceManager.GetString("NewHireRequestSummary", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewMIClass() As String
        Get
            Return ResourceManager.GetString("NewMIClass", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewMonthsPerTicketEntitlement() As String
        Get
            Return ResourceManager.GetString("NewMonthsPerTicketEntitlement", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewOccupation() As String
        Get
            Return ResourceManager.GetString("NewOccupation", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewOccupationCode() As String
        Get
            Return ResourceManager.GetString("NewOccupationCode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewSalary() As String
        Get
            Return ResourceManager.GetString("NewSalary", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewSalaryReport() As String
        Get
            Return ResourceManager.GetString("NewSalaryReport", resourceCulture)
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

    Friend Shared ReadOnly Property NewStartDate() As String
        Get
            Return ResourceManager.GetString("NewStartDate", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewStartersReport() As String
        Get
            Return ResourceManager.GetString("NewStartersReport", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewStutus() As String
        Get
            Return ResourceManager.GetString("NewStutus", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewTicketClass() As String
        Get
            Return ResourceManager.GetString("NewTicketClass", resourceCulture)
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

    Friend Shared ReadOnly Property NewTicketSector() As String
        Get
            Return ResourceManager.GetString("NewTicketSector", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewType() As String
        Get
            Return ResourceManager.GetString("NewType", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewUnit() As String
        Get
            Return ResourceManager.GetString("NewUnit", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NewValue() As String
        Get
            Return ResourceManager.GetString("NewValue", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Nextrecord() As String
        Get
            Return ResourceManager.GetString("Nextrecord", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NextSignee() As String
        Get
            Return ResourceManager.GetString("NextSignee", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NItemsCouldNotBeDeleted_() As String
        Get
            Return ResourceManager.GetString("NItemsCouldNotBeDeleted_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NItemsDeletedSuccessfully_() As String
        Get
            Return ResourceManager.GetString("NItemsDeletedSuccessfully_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property No() As String
        Get
            Return ResourceManager.GetString("No", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property No_Employees() As String
        Get
            Return ResourceManager.GetString("No_Employees", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property No_Spouse_() As String
        Get
            Return ResourceManager.GetString("No_Spouse_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NoEmployeesForThisRule() As String
        Get
            Return ResourceManager.GetString("NoEmployeesForThisRule", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Noemployeesselected() As String
        Get
            Return ResourceManager.GetString("Noemployeesselected", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NOOFEMP() As String
        Get
            Return ResourceManager.GetString("NOOFEMP", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NoOfEmployees() As String
        Get
            Return ResourceManager.GetString("NoOfEmployees", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NOOFPOS_() As String
        Get
            Return ResourceManager.GetString("NOOFPOS_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NoRequestFound() As String
        Get
            Return ResourceManager.GetString("NoRequestFound", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NoRequestsFound() As String
        Get
            Return ResourceManager.GetString("NoRequestsFound", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NoSelectedEmployee() As String
        Get
            Return ResourceManager.GetString("NoSelectedEmployee", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NoSelectedLanguage() As String
        Get
            Return ResourceManager.GetString("NoSelectedLanguage", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NoSignees() As String
        Get
            Return ResourceManager.GetString("NoSignees", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NotAffectedbyWorkingDays() As String
        Get
            Return ResourceManager.GetString("NotAffectedbyWorkingDays", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NotCalculatedInTheMonth() As String
        Get
            Return ResourceManager.GetString("NotCalculatedInTheMonth", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NotCalculatedLastMonth() As String
        Get
            Return ResourceManager.GetString("NotCalculatedLastMonth", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Notes() As String
        Get
            Return ResourceManager.GetString("Notes", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NotificationCondition() As String
        Get
            Return ResourceManager.GetString("NotificationCondition", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NotificationDays() As String
        Get
            Return ResourceManager.GetString("NotificationDays", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NotificationLifetime() As String
        Get
            Return ResourceManager.GetString("NotificationLifetime", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Notificationmethods() As String
        Get
            Return ResourceManager.GetString("Notificationmethods", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NotificationNumber() As String
        Get
            Return ResourceManager.GetString("NotificationNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NotificationRule() As String
        Get
            Return ResourceManager.GetString("NotificationRule", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NotificationRuleDetails() As String
        Get
            Return ResourceManager.GetString("NotificationRuleDetails", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NotificationRules() As String
        Get
            Return ResourceManager.GetString("NotificationRules", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Number() As String
        Get
            Return ResourceManager.GetString("Number", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Number_() As String
        Get
            Return ResourceManager.GetString("Number_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NumberOfDecimals() As String
        Get
            Return ResourceManager.GetString("NumberOfDecimals", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property NumberOfInstalments() As String
        Get
            Return ResourceManager.GetString("NumberOfInstalments", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OCCNO() As String
        Get
            Return ResourceManager.GetString("OCCNO", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Occupation() As String
        Get
            Return ResourceManager.GetString("Occupation", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OccupationChange() As String
        Get
            Return ResourceManager.GetString("OccupationChange", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OccupationCode() As String
        Get
            Return ResourceManager.GetString("OccupationCode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OccupationCollection() As String
        Get
            Return ResourceManager.GetString("OccupationCollection", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OccupationCollection_() As String
        Get
            Return ResourceManager.GetString("OccupationCollection_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OccupationDetails() As String
        Get
            Return ResourceManager.GetString("OccupationDetails", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OccupationIsAlreadyLinked() As String
        Get
            Return ResourceManager.GetString("OccupationIsAlreadyLinked", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OccupationName() As String
        Get
            Return ResourceManager.GetString("OccupationName", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Occupations() As String
        Get
            Return ResourceManager.GetString("Occupations", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OccupationsGrade() As String
        Get
            Return ResourceManager.GetString("OccupationsGrade", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OffDay1_() As String
        Get
            Return ResourceManager.GetString("OffDay1_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OffDay2_() As String
        Get
            Return ResourceManager.GetString("OffDay2_", resourceCulture)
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

    Friend Shared ReadOnly Property OffDaysPerMonth_() As String
        Get
            Return ResourceManager.GetString("OffDaysPerMonth_", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OffdayVacationType() As String
        Get
            Return ResourceManager.GetString("OffdayVacationType", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OffdayVacationTypeCode() As String
        Get
            Return ResourceManager.GetString("OffdayVacationTypeCode", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OffDutyAttendees() As String
        Get
            Return ResourceManager.GetString("OffDutyAttendees", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OffHours() As String
        Get
            Return ResourceManager.GetString("OffHours", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OfficalDocuments() As String
        Get
            Return ResourceManager.GetString("OfficalDocuments", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OfficialDocuments() As String
        Get
            Return ResourceManager.GetString("OfficialDocuments", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OfficialDocumentType() As String
        Get
            Return ResourceManager.GetString("OfficialDocumentType", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OfficialDocumentTypeDetails() As String
        Get
            Return ResourceManager.GetString("OfficialDocumentTypeDetails", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OfficialDocumentTypes() As String
        Get
            Return ResourceManager.GetString("OfficialDocumentTypes", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OffJob() As String
        Get
            Return ResourceManager.GetString("OffJob", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OIEmployeeShare() As String
        Get
            Return ResourceManager.GetString("OIEmployeeShare", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property Ok() As String
        Get
            Return ResourceManager.GetString("Ok", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OldAdminUnit() As String
        Get
            Return ResourceManager.GetString("OldAdminUnit", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OldBonusEligibility() As String
        Get
            Return ResourceManager.GetString("OldBonusEligibility", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OldContractMaritalState() As String
        Get
            Return ResourceManager.GetString("OldContractMaritalState", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OldEmployeeNumber() As String
        Get
            Return ResourceManager.GetString("OldEmployeeNumber", resourceCulture)
        End Get
    End Property

    Friend Shared ReadOnly Property OldFixedSCAmount() As String
        Get
            Return ResourceManager.GetString("OldFixedSCAmount", resourceCulture)
        End Get
    End Property

End Class
End Namespace
