Namespace My.Resources
    
    Partial Class Lexicon
        
        Friend Shared ReadOnly Property EditEventRule() As String
            Get
                Return ResourceManager.GetString("EditEventRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditEventRuleNotification() As String
            Get
                Return ResourceManager.GetString("EditEventRuleNotification", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editeventtype() As String
            Get
                Return ResourceManager.GetString("Editeventtype", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditFund() As String
            Get
                Return ResourceManager.GetString("EditFund", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditGrade() As String
            Get
                Return ResourceManager.GetString("EditGrade", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditGradeLevel() As String
            Get
                Return ResourceManager.GetString("EditGradeLevel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditHealthState() As String
            Get
                Return ResourceManager.GetString("EditHealthState", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditHirePoint() As String
            Get
                Return ResourceManager.GetString("EditHirePoint", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditHireSource() As String
            Get
                Return ResourceManager.GetString("EditHireSource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditIncomeTaxExemptionType() As String
            Get
                Return ResourceManager.GetString("EditIncomeTaxExemptionType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditIncomeTaxFamilyExemption() As String
            Get
                Return ResourceManager.GetString("EditIncomeTaxFamilyExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditIncomeTaxPersonalExemption() As String
            Get
                Return ResourceManager.GetString("EditIncomeTaxPersonalExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditIncomeTaxRule() As String
            Get
                Return ResourceManager.GetString("EditIncomeTaxRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditIncomeTaxSalaryExemption() As String
            Get
                Return ResourceManager.GetString("EditIncomeTaxSalaryExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditIncomeTaxSlice() As String
            Get
                Return ResourceManager.GetString("EditIncomeTaxSlice", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditIncomeTaxSpecialExemption() As String
            Get
                Return ResourceManager.GetString("EditIncomeTaxSpecialExemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditIndemnityRule() As String
            Get
                Return ResourceManager.GetString("EditIndemnityRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editinputmask() As String
            Get
                Return ResourceManager.GetString("Editinputmask", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditLanguage() As String
            Get
                Return ResourceManager.GetString("EditLanguage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditLeaveDeductions() As String
            Get
                Return ResourceManager.GetString("EditLeaveDeductions", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editleavetype() As String
            Get
                Return ResourceManager.GetString("Editleavetype", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editlinedetail() As String
            Get
                Return ResourceManager.GetString("Editlinedetail", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editloan() As String
            Get
                Return ResourceManager.GetString("Editloan", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditLoanType() As String
            Get
                Return ResourceManager.GetString("EditLoanType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editmain() As String
            Get
                Return ResourceManager.GetString("Editmain", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editmainbank() As String
            Get
                Return ResourceManager.GetString("Editmainbank", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editmaindetails() As String
            Get
                Return ResourceManager.GetString("Editmaindetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditMIClass() As String
            Get
                Return ResourceManager.GetString("EditMIClass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditMonthlySubstractiveHours() As String
            Get
                Return ResourceManager.GetString("EditMonthlySubstractiveHours", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditMovementReason() As String
            Get
                Return ResourceManager.GetString("EditMovementReason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditNotificationRule() As String
            Get
                Return ResourceManager.GetString("EditNotificationRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditOccupation() As String
            Get
                Return ResourceManager.GetString("EditOccupation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditOfficialDocumentType() As String
            Get
                Return ResourceManager.GetString("EditOfficialDocumentType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editoverallevaluation() As String
            Get
                Return ResourceManager.GetString("Editoverallevaluation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editovertimetype() As String
            Get
                Return ResourceManager.GetString("Editovertimetype", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editpermissiongroup() As String
            Get
                Return ResourceManager.GetString("Editpermissiongroup", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditProperty() As String
            Get
                Return ResourceManager.GetString("EditProperty", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditPropertyAllowance() As String
            Get
                Return ResourceManager.GetString("EditPropertyAllowance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editpropertycurrency() As String
            Get
                Return ResourceManager.GetString("Editpropertycurrency", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditPropertyDeduction() As String
            Get
                Return ResourceManager.GetString("EditPropertyDeduction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editpublicholiday() As String
            Get
                Return ResourceManager.GetString("Editpublicholiday", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditRecognitionReason() As String
            Get
                Return ResourceManager.GetString("EditRecognitionReason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditReligion() As String
            Get
                Return ResourceManager.GetString("EditReligion", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editrole() As String
            Get
                Return ResourceManager.GetString("Editrole", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditSalutation() As String
            Get
                Return ResourceManager.GetString("EditSalutation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditSchoolType() As String
            Get
                Return ResourceManager.GetString("EditSchoolType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditSCPointRule() As String
            Get
                Return ResourceManager.GetString("EditSCPointRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editsocialsecurityexemption() As String
            Get
                Return ResourceManager.GetString("Editsocialsecurityexemption", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditSponser() As String
            Get
                Return ResourceManager.GetString("EditSponser", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditSSShareRule() As String
            Get
                Return ResourceManager.GetString("EditSSShareRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditSSShareType() As String
            Get
                Return ResourceManager.GetString("EditSSShareType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditStaffHousing() As String
            Get
                Return ResourceManager.GetString("EditStaffHousing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditTaxSlice() As String
            Get
                Return ResourceManager.GetString("EditTaxSlice", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditTerminationReason() As String
            Get
                Return ResourceManager.GetString("EditTerminationReason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editticket() As String
            Get
                Return ResourceManager.GetString("Editticket", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editticketclass() As String
            Get
                Return ResourceManager.GetString("Editticketclass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editticketsector() As String
            Get
                Return ResourceManager.GetString("Editticketsector", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Edittkdevice() As String
            Get
                Return ResourceManager.GetString("Edittkdevice", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditTKInterface() As String
            Get
                Return ResourceManager.GetString("EditTKInterface", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Edittklocation() As String
            Get
                Return ResourceManager.GetString("Edittklocation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditTKParameters() As String
            Get
                Return ResourceManager.GetString("EditTKParameters", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditTKRecord() As String
            Get
                Return ResourceManager.GetString("EditTKRecord", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditTKShift() As String
            Get
                Return ResourceManager.GetString("EditTKShift", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Edittrcours() As String
            Get
                Return ResourceManager.GetString("Edittrcours", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Edittrinstitute() As String
            Get
                Return ResourceManager.GetString("Edittrinstitute", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Edittrsubject() As String
            Get
                Return ResourceManager.GetString("Edittrsubject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditUser() As String
            Get
                Return ResourceManager.GetString("EditUser", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditVacationType() As String
            Get
                Return ResourceManager.GetString("EditVacationType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editvoucherdetails() As String
            Get
                Return ResourceManager.GetString("Editvoucherdetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditWarningReason() As String
            Get
                Return ResourceManager.GetString("EditWarningReason", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditWarningType() As String
            Get
                Return ResourceManager.GetString("EditWarningType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editwfemailtemplate() As String
            Get
                Return ResourceManager.GetString("Editwfemailtemplate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Editwfemailtemplaterule() As String
            Get
                Return ResourceManager.GetString("Editwfemailtemplaterule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditWFRequestType() As String
            Get
                Return ResourceManager.GetString("EditWFRequestType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EditWorkPermit() As String
            Get
                Return ResourceManager.GetString("EditWorkPermit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Education() As String
            Get
                Return ResourceManager.GetString("Education", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EligableForRehiring() As String
            Get
                Return ResourceManager.GetString("EligableForRehiring", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EligibilityForBouns() As String
            Get
                Return ResourceManager.GetString("EligibilityForBouns", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EligibilityForBounse() As String
            Get
                Return ResourceManager.GetString("EligibilityForBounse", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EligibilityForOverTime() As String
            Get
                Return ResourceManager.GetString("EligibilityForOverTime", resourceCulture)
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
        
        Friend Shared ReadOnly Property EligibleForOvertimeChange() As String
            Get
                Return ResourceManager.GetString("EligibleForOvertimeChange", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EligibleForRehiring() As String
            Get
                Return ResourceManager.GetString("EligibleForRehiring", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EligibleWithNoDeduction() As String
            Get
                Return ResourceManager.GetString("EligibleWithNoDeduction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Email() As String
            Get
                Return ResourceManager.GetString("Email", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Emailruledetails() As String
            Get
                Return ResourceManager.GetString("Emailruledetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Emailrules() As String
            Get
                Return ResourceManager.GetString("Emailrules", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmergencyContact() As String
            Get
                Return ResourceManager.GetString("EmergencyContact", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Emp_No() As String
            Get
                Return ResourceManager.GetString("Emp_No", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Employee() As String
            Get
                Return ResourceManager.GetString("Employee", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeAlreadyExist() As String
            Get
                Return ResourceManager.GetString("EmployeeAlreadyExist", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Employeealreadyselected() As String
            Get
                Return ResourceManager.GetString("Employeealreadyselected", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeAlternateName() As String
            Get
                Return ResourceManager.GetString("EmployeeAlternateName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeAltName_() As String
            Get
                Return ResourceManager.GetString("EmployeeAltName_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeBlocked() As String
            Get
                Return ResourceManager.GetString("EmployeeBlocked", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeChangeOfStatus() As String
            Get
                Return ResourceManager.GetString("EmployeeChangeOfStatus", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeCheckList() As String
            Get
                Return ResourceManager.GetString("EmployeeCheckList", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeCollection() As String
            Get
                Return ResourceManager.GetString("EmployeeCollection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeDetails() As String
            Get
                Return ResourceManager.GetString("EmployeeDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeEducations() As String
            Get
                Return ResourceManager.GetString("EmployeeEducations", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeFreeSelectionReport() As String
            Get
                Return ResourceManager.GetString("EmployeeFreeSelectionReport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeFullName() As String
            Get
                Return ResourceManager.GetString("EmployeeFullName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeInformation() As String
            Get
                Return ResourceManager.GetString("EmployeeInformation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeInterfaceCode() As String
            Get
                Return ResourceManager.GetString("EmployeeInterfaceCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeIsBlocked() As String
            Get
                Return ResourceManager.GetString("EmployeeIsBlocked", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeLog() As String
            Get
                Return ResourceManager.GetString("EmployeeLog", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovement() As String
            Get
                Return ResourceManager.GetString("EmployeeMovement", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeMovements() As String
            Get
                Return ResourceManager.GetString("EmployeeMovements", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeName() As String
            Get
                Return ResourceManager.GetString("EmployeeName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeName_() As String
            Get
                Return ResourceManager.GetString("EmployeeName_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeName2() As String
            Get
                Return ResourceManager.GetString("EmployeeName2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeNameFull() As String
            Get
                Return ResourceManager.GetString("EmployeeNameFull", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeNameReport() As String
            Get
                Return ResourceManager.GetString("EmployeeNameReport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeNameShort() As String
            Get
                Return ResourceManager.GetString("EmployeeNameShort", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeNameStandard() As String
            Get
                Return ResourceManager.GetString("EmployeeNameStandard", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeNotCalculated() As String
            Get
                Return ResourceManager.GetString("EmployeeNotCalculated", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeNumber() As String
            Get
                Return ResourceManager.GetString("EmployeeNumber", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeNumber_() As String
            Get
                Return ResourceManager.GetString("EmployeeNumber_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeNumber2() As String
            Get
                Return ResourceManager.GetString("EmployeeNumber2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeNumberReport() As String
            Get
                Return ResourceManager.GetString("EmployeeNumberReport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeePermissions() As String
            Get
                Return ResourceManager.GetString("EmployeePermissions", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeePreviousJobs() As String
            Get
                Return ResourceManager.GetString("EmployeePreviousJobs", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeProfile() As String
            Get
                Return ResourceManager.GetString("EmployeeProfile", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeProfileDetails() As String
            Get
                Return ResourceManager.GetString("EmployeeProfileDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeProfileRights() As String
            Get
                Return ResourceManager.GetString("EmployeeProfileRights", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeProfileTab() As String
            Get
                Return ResourceManager.GetString("EmployeeProfileTab", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeRecognitions() As String
            Get
                Return ResourceManager.GetString("EmployeeRecognitions", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Employeerecognitionsdetails() As String
            Get
                Return ResourceManager.GetString("Employeerecognitionsdetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Employeerecognitionss() As String
            Get
                Return ResourceManager.GetString("Employeerecognitionss", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeRoles() As String
            Get
                Return ResourceManager.GetString("EmployeeRoles", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Employees() As String
            Get
                Return ResourceManager.GetString("Employees", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Employees_Total() As String
            Get
                Return ResourceManager.GetString("Employees_Total", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesBornInAMonth() As String
            Get
                Return ResourceManager.GetString("EmployeesBornInAMonth", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesByAge() As String
            Get
                Return ResourceManager.GetString("EmployeesByAge", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesCollectionConfirmationMsg() As String
            Get
                Return ResourceManager.GetString("EmployeesCollectionConfirmationMsg", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesCount() As String
            Get
                Return ResourceManager.GetString("EmployeesCount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesCustody() As String
            Get
                Return ResourceManager.GetString("EmployeesCustody", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesEligibleForAllowance() As String
            Get
                Return ResourceManager.GetString("EmployeesEligibleForAllowance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesEligibleForMeals() As String
            Get
                Return ResourceManager.GetString("EmployeesEligibleForMeals", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeServiceYears() As String
            Get
                Return ResourceManager.GetString("EmployeeServiceYears", resourceCulture)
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
        
        Friend Shared ReadOnly Property EmployeeShortName() As String
            Get
                Return ResourceManager.GetString("EmployeeShortName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesImporterssuccessfully() As String
            Get
                Return ResourceManager.GetString("EmployeesImporterssuccessfully", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesLastIncrease() As String
            Get
                Return ResourceManager.GetString("EmployeesLastIncrease", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesServiceChargePoints() As String
            Get
                Return ResourceManager.GetString("EmployeesServiceChargePoints", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesSubjectToDeduction() As String
            Get
                Return ResourceManager.GetString("EmployeesSubjectToDeduction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeStatus() As String
            Get
                Return ResourceManager.GetString("EmployeeStatus", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesUnderRule() As String
            Get
                Return ResourceManager.GetString("EmployeesUnderRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeSuspensionDetails() As String
            Get
                Return ResourceManager.GetString("EmployeeSuspensionDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property employeesuspensionsdetails() As String
            Get
                Return ResourceManager.GetString("employeesuspensionsdetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesWithNegativeSalaries() As String
            Get
                Return ResourceManager.GetString("EmployeesWithNegativeSalaries", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesWithNoSocialSecurityDeduction() As String
            Get
                Return ResourceManager.GetString("EmployeesWithNoSocialSecurityDeduction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeesWithoutAttendance() As String
            Get
                Return ResourceManager.GetString("EmployeesWithoutAttendance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeTerminated() As String
            Get
                Return ResourceManager.GetString("EmployeeTerminated", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeTickets() As String
            Get
                Return ResourceManager.GetString("EmployeeTickets", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeTicketViewDetails() As String
            Get
                Return ResourceManager.GetString("EmployeeTicketViewDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeTransactions() As String
            Get
                Return ResourceManager.GetString("EmployeeTransactions", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeType() As String
            Get
                Return ResourceManager.GetString("EmployeeType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeType_() As String
            Get
                Return ResourceManager.GetString("EmployeeType_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeTypeChange() As String
            Get
                Return ResourceManager.GetString("EmployeeTypeChange", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeTypeCode() As String
            Get
                Return ResourceManager.GetString("EmployeeTypeCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeTypeCollection() As String
            Get
                Return ResourceManager.GetString("EmployeeTypeCollection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeTypeConfirmationMsg() As String
            Get
                Return ResourceManager.GetString("EmployeeTypeConfirmationMsg", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Employeetypedetails() As String
            Get
                Return ResourceManager.GetString("Employeetypedetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeTypeName() As String
            Get
                Return ResourceManager.GetString("EmployeeTypeName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeTypes() As String
            Get
                Return ResourceManager.GetString("EmployeeTypes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeVacationDetails() As String
            Get
                Return ResourceManager.GetString("EmployeeVacationDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeVacationEntitlements() As String
            Get
                Return ResourceManager.GetString("EmployeeVacationEntitlements", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeVacationEntityDetails() As String
            Get
                Return ResourceManager.GetString("EmployeeVacationEntityDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeVacations() As String
            Get
                Return ResourceManager.GetString("EmployeeVacations", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeWarnings() As String
            Get
                Return ResourceManager.GetString("EmployeeWarnings", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Employeewarningsdetails() As String
            Get
                Return ResourceManager.GetString("Employeewarningsdetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Employeewarningss() As String
            Get
                Return ResourceManager.GetString("Employeewarningss", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployeeWithOutCalculation() As String
            Get
                Return ResourceManager.GetString("EmployeeWithOutCalculation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Employer() As String
            Get
                Return ResourceManager.GetString("Employer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployerCRAccount() As String
            Get
                Return ResourceManager.GetString("EmployerCRAccount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployerCRAccountNumber() As String
            Get
                Return ResourceManager.GetString("EmployerCRAccountNumber", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployerCredit_() As String
            Get
                Return ResourceManager.GetString("EmployerCredit_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployerCreditAccount() As String
            Get
                Return ResourceManager.GetString("EmployerCreditAccount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployerDBAccountNumber() As String
            Get
                Return ResourceManager.GetString("EmployerDBAccountNumber", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployerDebit_() As String
            Get
                Return ResourceManager.GetString("EmployerDebit_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmployerDebitAccount() As String
            Get
                Return ResourceManager.GetString("EmployerDebitAccount", resourceCulture)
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
        
        Friend Shared ReadOnly Property EmploymentCheckListDetails() As String
            Get
                Return ResourceManager.GetString("EmploymentCheckListDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmploymentCheckListItem() As String
            Get
                Return ResourceManager.GetString("EmploymentCheckListItem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmploymentCheckListItemCode() As String
            Get
                Return ResourceManager.GetString("EmploymentCheckListItemCode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmplyeesStatus() As String
            Get
                Return ResourceManager.GetString("EmplyeesStatus", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EmpNoRep() As String
            Get
                Return ResourceManager.GetString("EmpNoRep", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EnabledUserLog() As String
            Get
                Return ResourceManager.GetString("EnabledUserLog", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EncodingType() As String
            Get
                Return ResourceManager.GetString("EncodingType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EncryptedConnectionType() As String
            Get
                Return ResourceManager.GetString("EncryptedConnectionType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EndBalance() As String
            Get
                Return ResourceManager.GetString("EndBalance", resourceCulture)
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
        
        Friend Shared ReadOnly Property EndDate_() As String
            Get
                Return ResourceManager.GetString("EndDate_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EndDateReport() As String
            Get
                Return ResourceManager.GetString("EndDateReport", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EndTime() As String
            Get
                Return ResourceManager.GetString("EndTime", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EnrollmentDate() As String
            Get
                Return ResourceManager.GetString("EnrollmentDate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Entitlement() As String
            Get
                Return ResourceManager.GetString("Entitlement", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EntitlementDays() As String
            Get
                Return ResourceManager.GetString("EntitlementDays", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Entitlements() As String
            Get
                Return ResourceManager.GetString("Entitlements", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EntitlementsDays() As String
            Get
                Return ResourceManager.GetString("EntitlementsDays", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EntitlementsRules() As String
            Get
                Return ResourceManager.GetString("EntitlementsRules", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EOMAccruedVacationBalances() As String
            Get
                Return ResourceManager.GetString("EOMAccruedVacationBalances", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EOMTicketCost() As String
            Get
                Return ResourceManager.GetString("EOMTicketCost", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EOMVacationCost() As String
            Get
                Return ResourceManager.GetString("EOMVacationCost", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Err_Code() As String
            Get
                Return ResourceManager.GetString("Err_Code", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorAmount() As String
            Get
                Return ResourceManager.GetString("ErrorAmount", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorDescription() As String
            Get
                Return ResourceManager.GetString("ErrorDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorList() As String
            Get
                Return ResourceManager.GetString("ErrorList", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorMessage() As String
            Get
                Return ResourceManager.GetString("ErrorMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Errors() As String
            Get
                Return ResourceManager.GetString("Errors", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorsAndWarnings() As String
            Get
                Return ResourceManager.GetString("ErrorsAndWarnings", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ESCALATETO() As String
            Get
                Return ResourceManager.GetString("ESCALATETO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EventCategories() As String
            Get
                Return ResourceManager.GetString("EventCategories", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EventCategory() As String
            Get
                Return ResourceManager.GetString("EventCategory", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EventDate() As String
            Get
                Return ResourceManager.GetString("EventDate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EventDays() As String
            Get
                Return ResourceManager.GetString("EventDays", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EventRuleDetails() As String
            Get
                Return ResourceManager.GetString("EventRuleDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EventRuleNotificationDetails() As String
            Get
                Return ResourceManager.GetString("EventRuleNotificationDetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EventRuleNotifications() As String
            Get
                Return ResourceManager.GetString("EventRuleNotifications", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EventRules() As String
            Get
                Return ResourceManager.GetString("EventRules", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EventType() As String
            Get
                Return ResourceManager.GetString("EventType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Eventtypedetails() As String
            Get
                Return ResourceManager.GetString("Eventtypedetails", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Eventtypes() As String
            Get
                Return ResourceManager.GetString("Eventtypes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ExceedingCurrentBalanceOnly() As String
            Get
                Return ResourceManager.GetString("ExceedingCurrentBalanceOnly", resourceCulture)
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
    End Class
End Namespace
