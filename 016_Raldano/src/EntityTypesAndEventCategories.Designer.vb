Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class EntityTypes
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Bayan.Resources.EntityTypes", GetType(EntityTypes).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property AdminUnit() As String
            Get
                Return ResourceManager.GetString("AdminUnit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AgeGroup() As String
            Get
                Return ResourceManager.GetString("AgeGroup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Allowance() As String
            Get
                Return ResourceManager.GetString("Allowance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AllowanceVacationType() As String
            Get
                Return ResourceManager.GetString("AllowanceVacationType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AppIndicatorUnitOccupation() As String
            Get
                Return ResourceManager.GetString("AppIndicatorUnitOccupation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Bank() As String
            Get
                Return ResourceManager.GetString("Bank", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BankBranch() As String
            Get
                Return ResourceManager.GetString("BankBranch", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BOAccount() As String
            Get
                Return ResourceManager.GetString("BOAccount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BOAllowanceMapping() As String
            Get
                Return ResourceManager.GetString("BOAllowanceMapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BODeductionMapping() As String
            Get
                Return ResourceManager.GetString("BODeductionMapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BODueSalaryMapping() As String
            Get
                Return ResourceManager.GetString("BODueSalaryMapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BOIndemnityMapping() As String
            Get
                Return ResourceManager.GetString("BOIndemnityMapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BOInterface() As String
            Get
                Return ResourceManager.GetString("BOInterface", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BonusSalaryRule() As String
            Get
                Return ResourceManager.GetString("BonusSalaryRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BoSetup() As String
            Get
                Return ResourceManager.GetString("BoSetup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BOStatisticMapping() As String
            Get
                Return ResourceManager.GetString("BOStatisticMapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BOStatisticsMapping() As String
            Get
                Return ResourceManager.GetString("BOStatisticsMapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BOTicketMapping() As String
            Get
                Return ResourceManager.GetString("BOTicketMapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BOVacationTypeMapping() As String
            Get
                Return ResourceManager.GetString("BOVacationTypeMapping", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BOVoucerTypeSetup() As String
            Get
                Return ResourceManager.GetString("BOVoucerTypeSetup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BOVoucher() As String
            Get
                Return ResourceManager.GetString("BOVoucher", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BOVoucherDetail() As String
            Get
                Return ResourceManager.GetString("BOVoucherDetail", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Budget() As String
            Get
                Return ResourceManager.GetString("Budget", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CareerTermination() As String
            Get
                Return ResourceManager.GetString("CareerTermination", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CasualRequisition() As String
            Get
                Return ResourceManager.GetString("CasualRequisition", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Cluster() As String
            Get
                Return ResourceManager.GetString("Cluster", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContractAllowance() As String
            Get
                Return ResourceManager.GetString("ContractAllowance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContractType() As String
            Get
                Return ResourceManager.GetString("ContractType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Currency() As String
            Get
                Return ResourceManager.GetString("Currency", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CustodyItem() As String
            Get
                Return ResourceManager.GetString("CustodyItem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CustomReport() As String
            Get
                Return ResourceManager.GetString("CustomReport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Deduction() As String
            Get
                Return ResourceManager.GetString("Deduction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Degree() As String
            Get
                Return ResourceManager.GetString("Degree", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DependantTypePropertyParameter() As String
            Get
                Return ResourceManager.GetString("DependantTypePropertyParameter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DiscrepancyRule() As String
            Get
                Return ResourceManager.GetString("DiscrepancyRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Employee() As String
            Get
                Return ResourceManager.GetString("Employee", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeAllowance() As String
            Get
                Return ResourceManager.GetString("EmployeeAllowance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeAppraisal() As String
            Get
                Return ResourceManager.GetString("EmployeeAppraisal", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeCheckList() As String
            Get
                Return ResourceManager.GetString("EmployeeCheckList", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeCustody() As String
            Get
                Return ResourceManager.GetString("EmployeeCustody", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeDeduction() As String
            Get
                Return ResourceManager.GetString("EmployeeDeduction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeDependant() As String
            Get
                Return ResourceManager.GetString("EmployeeDependant", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeDependantOfficialDocument() As String
            Get
                Return ResourceManager.GetString("EmployeeDependantOfficialDocument", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeIncomeTaxSpecialExemption() As String
            Get
                Return ResourceManager.GetString("EmployeeIncomeTaxSpecialExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovement() As String
            Get
                Return ResourceManager.GetString("EmployeeMovement", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovementAllowance() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementAllowance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovementBonusEligibility() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementBonusEligibility", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovementContractMaritalState() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementContractMaritalState", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovementDependantTicketEntitlement() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementDependantTicketEntitlement", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovementDetail() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementDetail", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovementEmployeeType() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementEmployeeType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovementGrade() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementGrade", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovementIncreas() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementIncreas", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovementOccupation() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementOccupation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovements() As String
            Get
                Return ResourceManager.GetString("EmployeeMovements", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovementServiceCharge() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementServiceCharge", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovementTicketEntitlement() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementTicketEntitlement", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovementUnit() As String
            Get
                Return ResourceManager.GetString("EmployeeMovementUnit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeOfficialDocument() As String
            Get
                Return ResourceManager.GetString("EmployeeOfficialDocument", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeePrepayment() As String
            Get
                Return ResourceManager.GetString("EmployeePrepayment", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeRecognition() As String
            Get
                Return ResourceManager.GetString("EmployeeRecognition", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeRole() As String
            Get
                Return ResourceManager.GetString("EmployeeRole", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeTicket() As String
            Get
                Return ResourceManager.GetString("EmployeeTicket", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeType() As String
            Get
                Return ResourceManager.GetString("EmployeeType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeTypesArray() As String
            Get
                Return ResourceManager.GetString("EmployeeTypesArray", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeVacation() As String
            Get
                Return ResourceManager.GetString("EmployeeVacation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeVacationBalance() As String
            Get
                Return ResourceManager.GetString("EmployeeVacationBalance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeVacationEntitlement() As String
            Get
                Return ResourceManager.GetString("EmployeeVacationEntitlement", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeWarning() As String
            Get
                Return ResourceManager.GetString("EmployeeWarning", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmploymentCheckList() As String
            Get
                Return ResourceManager.GetString("EmploymentCheckList", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EventRule() As String
            Get
                Return ResourceManager.GetString("EventRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EventType() As String
            Get
                Return ResourceManager.GetString("EventType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ExternalInterface() As String
            Get
                Return ResourceManager.GetString("ExternalInterface", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ExtraHoursRule() As String
            Get
                Return ResourceManager.GetString("ExtraHoursRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Fund() As String
            Get
                Return ResourceManager.GetString("Fund", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Grade() As String
            Get
                Return ResourceManager.GetString("Grade", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property GradeLevel() As String
            Get
                Return ResourceManager.GetString("GradeLevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HealthState() As String
            Get
                Return ResourceManager.GetString("HealthState", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HirePoint() As String
            Get
                Return ResourceManager.GetString("HirePoint", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HireSource() As String
            Get
                Return ResourceManager.GetString("HireSource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HRSetup() As String
            Get
                Return ResourceManager.GetString("HRSetup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IncomeTaxFamilyExemption() As String
            Get
                Return ResourceManager.GetString("IncomeTaxFamilyExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IncomeTaxPersonalExemption() As String
            Get
                Return ResourceManager.GetString("IncomeTaxPersonalExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IncomeTaxRule() As String
            Get
                Return ResourceManager.GetString("IncomeTaxRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IncomeTaxSalaryExemption() As String
            Get
                Return ResourceManager.GetString("IncomeTaxSalaryExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IncomeTaxSlice() As String
            Get
                Return ResourceManager.GetString("IncomeTaxSlice", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IncomeTaxSpecialExemption() As String
            Get
                Return ResourceManager.GetString("IncomeTaxSpecialExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IncreaseForGroupOfEmployee() As String
            Get
                Return ResourceManager.GetString("IncreaseForGroupOfEmployee", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IndemnityPreviousUnpaidDay() As String
            Get
                Return ResourceManager.GetString("IndemnityPreviousUnpaidDay", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IndemnityRule() As String
            Get
                Return ResourceManager.GetString("IndemnityRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InputMask() As String
            Get
                Return ResourceManager.GetString("InputMask", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InternalMessageRule() As String
            Get
                Return ResourceManager.GetString("InternalMessageRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InternalMessageRuleNotification() As String
            Get
                Return ResourceManager.GetString("InternalMessageRuleNotification", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Language() As String
            Get
                Return ResourceManager.GetString("Language", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Loan() As String
            Get
                Return ResourceManager.GetString("Loan", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LoanType() As String
            Get
                Return ResourceManager.GetString("LoanType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MedicalInsuranceParameter() As String
            Get
                Return ResourceManager.GetString("MedicalInsuranceParameter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MIClass() As String
            Get
                Return ResourceManager.GetString("MIClass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MIClassAge() As String
            Get
                Return ResourceManager.GetString("MIClassAge", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MIClassDependant() As String
            Get
                Return ResourceManager.GetString("MIClassDependant", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MIClassException() As String
            Get
                Return ResourceManager.GetString("MIClassException", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MonthlyExchangeRate() As String
            Get
                Return ResourceManager.GetString("MonthlyExchangeRate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MonthlyLeaf() As String
            Get
                Return ResourceManager.GetString("MonthlyLeaf", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MonthlyPayroll() As String
            Get
                Return ResourceManager.GetString("MonthlyPayroll", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MonthlyPayrollAllowance() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollAllowance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MonthlyPayrollBankTransfer() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollBankTransfer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MonthlyPayrollDeduction() As String
            Get
                Return ResourceManager.GetString("MonthlyPayrollDeduction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MovementReason() As String
            Get
                Return ResourceManager.GetString("MovementReason", resourceCulture)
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
        
        Friend Shared ReadOnly Property Occupation() As String
            Get
                Return ResourceManager.GetString("Occupation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OccupationGrade() As String
            Get
                Return ResourceManager.GetString("OccupationGrade", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OfficialDocumentType() As String
            Get
                Return ResourceManager.GetString("OfficialDocumentType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OverEntitlementDeductions() As String
            Get
                Return ResourceManager.GetString("OverEntitlementDeductions", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Overtime() As String
            Get
                Return ResourceManager.GetString("Overtime", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OverTimeSheet() As String
            Get
                Return ResourceManager.GetString("OverTimeSheet", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OvertimeType() As String
            Get
                Return ResourceManager.GetString("OvertimeType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PayrollMonth() As String
            Get
                Return ResourceManager.GetString("PayrollMonth", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PayrollSetup() As String
            Get
                Return ResourceManager.GetString("PayrollSetup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PermissionGroup() As String
            Get
                Return ResourceManager.GetString("PermissionGroup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PermissionGroupRole() As String
            Get
                Return ResourceManager.GetString("PermissionGroupRole", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PropertyAllowance() As String
            Get
                Return ResourceManager.GetString("PropertyAllowance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PropertyCurrency() As String
            Get
                Return ResourceManager.GetString("PropertyCurrency", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PropertyDeduction() As String
            Get
                Return ResourceManager.GetString("PropertyDeduction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PropertyEntity() As String
            Get
                Return ResourceManager.GetString("PropertyEntity", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PropertySignificantAllowance() As String
            Get
                Return ResourceManager.GetString("PropertySignificantAllowance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PropertySignificantDeduction() As String
            Get
                Return ResourceManager.GetString("PropertySignificantDeduction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PropertyWeekendDay() As String
            Get
                Return ResourceManager.GetString("PropertyWeekendDay", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PublicHoliday() As String
            Get
                Return ResourceManager.GetString("PublicHoliday", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RecognitionReason() As String
            Get
                Return ResourceManager.GetString("RecognitionReason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Religion() As String
            Get
                Return ResourceManager.GetString("Religion", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ReportSetup() As String
            Get
                Return ResourceManager.GetString("ReportSetup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Role() As String
            Get
                Return ResourceManager.GetString("Role", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RoleProperty() As String
            Get
                Return ResourceManager.GetString("RoleProperty", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Salutation() As String
            Get
                Return ResourceManager.GetString("Salutation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SchoolType() As String
            Get
                Return ResourceManager.GetString("SchoolType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ScouterSetup() As String
            Get
                Return ResourceManager.GetString("ScouterSetup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCPointRule() As String
            Get
                Return ResourceManager.GetString("SCPointRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SocialSecurityExemption() As String
            Get
                Return ResourceManager.GetString("SocialSecurityExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Sponser() As String
            Get
                Return ResourceManager.GetString("Sponser", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SSShareRule() As String
            Get
                Return ResourceManager.GetString("SSShareRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SSShareType() As String
            Get
                Return ResourceManager.GetString("SSShareType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StaffAccommodation() As String
            Get
                Return ResourceManager.GetString("StaffAccommodation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StaffHousing() As String
            Get
                Return ResourceManager.GetString("StaffHousing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SystemCollection() As String
            Get
                Return ResourceManager.GetString("SystemCollection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SystemCollectionEmployeeType() As String
            Get
                Return ResourceManager.GetString("SystemCollectionEmployeeType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SystemCollectionGrade() As String
            Get
                Return ResourceManager.GetString("SystemCollectionGrade", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SystemCollectionRole() As String
            Get
                Return ResourceManager.GetString("SystemCollectionRole", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SystemLexicon() As String
            Get
                Return ResourceManager.GetString("SystemLexicon", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TaxSlice() As String
            Get
                Return ResourceManager.GetString("TaxSlice", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TerminationReason() As String
            Get
                Return ResourceManager.GetString("TerminationReason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TicketClass() As String
            Get
                Return ResourceManager.GetString("TicketClass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TicketCost() As String
            Get
                Return ResourceManager.GetString("TicketCost", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TicketSector() As String
            Get
                Return ResourceManager.GetString("TicketSector", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TicketStartingBalance() As String
            Get
                Return ResourceManager.GetString("TicketStartingBalance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TKDailySheet() As String
            Get
                Return ResourceManager.GetString("TKDailySheet", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TKDevice() As String
            Get
                Return ResourceManager.GetString("TKDevice", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TKInterface() As String
            Get
                Return ResourceManager.GetString("TKInterface", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TKInterfaceLeaf() As String
            Get
                Return ResourceManager.GetString("TKInterfaceLeaf", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TKLocationProperty() As String
            Get
                Return ResourceManager.GetString("TKLocationProperty", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TKRecord() As String
            Get
                Return ResourceManager.GetString("TKRecord", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TKShift() As String
            Get
                Return ResourceManager.GetString("TKShift", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TKVisitor() As String
            Get
                Return ResourceManager.GetString("TKVisitor", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TRCostItem() As String
            Get
                Return ResourceManager.GetString("TRCostItem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TRCours() As String
            Get
                Return ResourceManager.GetString("TRCours", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TRCourse() As String
            Get
                Return ResourceManager.GetString("TRCourse", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TRCourseBudget() As String
            Get
                Return ResourceManager.GetString("TRCourseBudget", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TRCourseCalendar() As String
            Get
                Return ResourceManager.GetString("TRCourseCalendar", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TRCourseState() As String
            Get
                Return ResourceManager.GetString("TRCourseState", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TRCourseUnit() As String
            Get
                Return ResourceManager.GetString("TRCourseUnit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Tribe() As String
            Get
                Return ResourceManager.GetString("Tribe", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TRInstitute() As String
            Get
                Return ResourceManager.GetString("TRInstitute", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TROccupationTrainingNeed() As String
            Get
                Return ResourceManager.GetString("TROccupationTrainingNeed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TROverallEvaluation() As String
            Get
                Return ResourceManager.GetString("TROverallEvaluation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TRPropertyTrainingNeed() As String
            Get
                Return ResourceManager.GetString("TRPropertyTrainingNeed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TRSubject() As String
            Get
                Return ResourceManager.GetString("TRSubject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TRTutor() As String
            Get
                Return ResourceManager.GetString("TRTutor", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TRUnitTarget() As String
            Get
                Return ResourceManager.GetString("TRUnitTarget", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TRUnitTrainingNeed() As String
            Get
                Return ResourceManager.GetString("TRUnitTrainingNeed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UnitOccupation() As String
            Get
                Return ResourceManager.GetString("UnitOccupation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property User() As String
            Get
                Return ResourceManager.GetString("User", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserProperty() As String
            Get
                Return ResourceManager.GetString("UserProperty", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserPropertyRole() As String
            Get
                Return ResourceManager.GetString("UserPropertyRole", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property UserRole() As String
            Get
                Return ResourceManager.GetString("UserRole", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VacationEntitlement() As String
            Get
                Return ResourceManager.GetString("VacationEntitlement", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VacationType() As String
            Get
                Return ResourceManager.GetString("VacationType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WarningReason() As String
            Get
                Return ResourceManager.GetString("WarningReason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WarningType() As String
            Get
                Return ResourceManager.GetString("WarningType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WFAdvancePayment() As String
            Get
                Return ResourceManager.GetString("WFAdvancePayment", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WFAdvancePaymentAllowance() As String
            Get
                Return ResourceManager.GetString("WFAdvancePaymentAllowance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WFAdvancePaymentDeduction() As String
            Get
                Return ResourceManager.GetString("WFAdvancePaymentDeduction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WFEmailRule() As String
            Get
                Return ResourceManager.GetString("WFEmailRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WFNotificationRule() As String
            Get
                Return ResourceManager.GetString("WFNotificationRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WFRequesterRule() As String
            Get
                Return ResourceManager.GetString("WFRequesterRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WFRequestSignature() As String
            Get
                Return ResourceManager.GetString("WFRequestSignature", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WFRequestTypeRule() As String
            Get
                Return ResourceManager.GetString("WFRequestTypeRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WFRequestTypeRuleSignature() As String
            Get
                Return ResourceManager.GetString("WFRequestTypeRuleSignature", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WFRequestTypeSetup() As String
            Get
                Return ResourceManager.GetString("WFRequestTypeSetup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WorkPermit() As String
            Get
                Return ResourceManager.GetString("WorkPermit", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class EventCategories
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Bayan.Resources.EventCategories", GetType(EventCategories).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property I01() As String
            Get
                Return ResourceManager.GetString("I01", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I02() As String
            Get
                Return ResourceManager.GetString("I02", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I03() As String
            Get
                Return ResourceManager.GetString("I03", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I04() As String
            Get
                Return ResourceManager.GetString("I04", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I05() As String
            Get
                Return ResourceManager.GetString("I05", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I06() As String
            Get
                Return ResourceManager.GetString("I06", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I07() As String
            Get
                Return ResourceManager.GetString("I07", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I08() As String
            Get
                Return ResourceManager.GetString("I08", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I09() As String
            Get
                Return ResourceManager.GetString("I09", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I10() As String
            Get
                Return ResourceManager.GetString("I10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I11() As String
            Get
                Return ResourceManager.GetString("I11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property I12() As String
            Get
                Return ResourceManager.GetString("I12", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
