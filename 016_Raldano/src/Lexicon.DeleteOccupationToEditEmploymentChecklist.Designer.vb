Namespace My.Resources

    Partial Friend Class Lexicon

        Friend Shared ReadOnly Property DeleteOccupation() As String
            Get
                Return ResourceManager.GetString("DeleteOccupation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteOccupations() As String
            Get
                Return ResourceManager.GetString("DeleteOccupations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteOfficialDocumentType() As String
            Get
                Return ResourceManager.GetString("DeleteOfficialDocumentType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteOverallEvaluation() As String
            Get
                Return ResourceManager.GetString("DeleteOverallEvaluation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeletePermissionGroup() As String
            Get
                Return ResourceManager.GetString("DeletePermissionGroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeletePreEmploymentCheckList() As String
            Get
                Return ResourceManager.GetString("DeletePreEmploymentCheckList", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteProperties() As String
            Get
                Return ResourceManager.GetString("DeleteProperties", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteProperty() As String
            Get
                Return ResourceManager.GetString("DeleteProperty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletepropertyallowance() As String
            Get
                Return ResourceManager.GetString("Deletepropertyallowance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletepropertycurrency() As String
            Get
                Return ResourceManager.GetString("Deletepropertycurrency", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletepropertydeduction() As String
            Get
                Return ResourceManager.GetString("Deletepropertydeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletepublicholiday() As String
            Get
                Return ResourceManager.GetString("Deletepublicholiday", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeletePublicHolidays() As String
            Get
                Return ResourceManager.GetString("DeletePublicHolidays", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleterecognitionreason() As String
            Get
                Return ResourceManager.GetString("Deleterecognitionreason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteReligion() As String
            Get
                Return ResourceManager.GetString("DeleteReligion", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteReligions() As String
            Get
                Return ResourceManager.GetString("DeleteReligions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteRole() As String
            Get
                Return ResourceManager.GetString("DeleteRole", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletesalutation() As String
            Get
                Return ResourceManager.GetString("Deletesalutation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSalutations() As String
            Get
                Return ResourceManager.GetString("DeleteSalutations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSchoolType() As String
            Get
                Return ResourceManager.GetString("DeleteSchoolType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSchoolTypes() As String
            Get
                Return ResourceManager.GetString("DeleteSchoolTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedContractTypes() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedContractTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedCustodyitem() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedCustodyitem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedCustodyItems() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedCustodyItems", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedDegrees() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedDegrees", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedEmployeeMovements() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedEmployeeMovements", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedEmployeeTicketViews() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedEmployeeTicketViews", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedEmployeeTypes() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedEmployeeTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedEmployeeVacationEntities() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedEmployeeVacationEntities", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedEmployeeWarningss() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedEmployeeWarningss", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedEmploymentChecklists() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedEmploymentChecklists", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedFunds() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedFunds", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedGradeLevels() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedGradeLevels", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedGrades() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedGrades", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedHealthStates() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedHealthStates", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedHirePoints() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedHirePoints", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedHireSources() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedHireSources", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedIndemnityRules() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedIndemnityRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedLoanTypes() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedLoanTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedMIClasss() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedMIClasss", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedMovementReasons() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedMovementReasons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedOccupations() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedOccupations", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedOfficialDocumentTypes() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedOfficialDocumentTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedPermissionGroups() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedPermissionGroups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedProperties() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedProperties", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedPublicHolidaies() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedPublicHolidaies", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedRecognitionReasons() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedRecognitionReasons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedReligions() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedReligions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedRoles() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedRoles", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedSchoolTypes() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedSchoolTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedSCPointRules() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedSCPointRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedSSShareRules() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedSSShareRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedSSShareTypes() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedSSShareTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedStaffHousings() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedStaffHousings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedTerminationReasons() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedTerminationReasons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedTKInterfaces() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedTKInterfaces", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedTKRecords() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedTKRecords", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedTKShifts() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedTKShifts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedUsers() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedUsers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedVacationTypes() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedVacationTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedWarningReasons() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedWarningReasons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedWarningTypes() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedWarningTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSelectedWorkPermits() As String
            Get
                Return ResourceManager.GetString("DeleteSelectedWorkPermits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteShareRule() As String
            Get
                Return ResourceManager.GetString("DeleteShareRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteShareType() As String
            Get
                Return ResourceManager.GetString("DeleteShareType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteShifts() As String
            Get
                Return ResourceManager.GetString("DeleteShifts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletesponser() As String
            Get
                Return ResourceManager.GetString("Deletesponser", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSponsers() As String
            Get
                Return ResourceManager.GetString("DeleteSponsers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletesssharerule() As String
            Get
                Return ResourceManager.GetString("Deletesssharerule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletesssharetype() As String
            Get
                Return ResourceManager.GetString("Deletesssharetype", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteStaffHousing() As String
            Get
                Return ResourceManager.GetString("DeleteStaffHousing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSubject() As String
            Get
                Return ResourceManager.GetString("DeleteSubject", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteSystemLexicon() As String
            Get
                Return ResourceManager.GetString("DeleteSystemLexicon", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteTaxSlice() As String
            Get
                Return ResourceManager.GetString("DeleteTaxSlice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteTerminationReason() As String
            Get
                Return ResourceManager.GetString("DeleteTerminationReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteTerminationReasons() As String
            Get
                Return ResourceManager.GetString("DeleteTerminationReasons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteticket() As String
            Get
                Return ResourceManager.GetString("Deleteticket", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property deleteticketclass() As String
            Get
                Return ResourceManager.GetString("deleteticketclass", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteTicketClasses() As String
            Get
                Return ResourceManager.GetString("DeleteTicketClasses", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteticketsector() As String
            Get
                Return ResourceManager.GetString("Deleteticketsector", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteTicketSectors() As String
            Get
                Return ResourceManager.GetString("DeleteTicketSectors", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletetkdevice() As String
            Get
                Return ResourceManager.GetString("Deletetkdevice", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteTKInterface() As String
            Get
                Return ResourceManager.GetString("DeleteTKInterface", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletetklocation() As String
            Get
                Return ResourceManager.GetString("Deletetklocation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteTKRecord() As String
            Get
                Return ResourceManager.GetString("DeleteTKRecord", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteTKShift() As String
            Get
                Return ResourceManager.GetString("DeleteTKShift", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletetrcours() As String
            Get
                Return ResourceManager.GetString("Deletetrcours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteTribes() As String
            Get
                Return ResourceManager.GetString("DeleteTribes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletetrinstitute() As String
            Get
                Return ResourceManager.GetString("Deletetrinstitute", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletetrsubject() As String
            Get
                Return ResourceManager.GetString("Deletetrsubject", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletetutor() As String
            Get
                Return ResourceManager.GetString("Deletetutor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteuser() As String
            Get
                Return ResourceManager.GetString("Deleteuser", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteUsers() As String
            Get
                Return ResourceManager.GetString("DeleteUsers", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletevacation() As String
            Get
                Return ResourceManager.GetString("Deletevacation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteVacationType() As String
            Get
                Return ResourceManager.GetString("DeleteVacationType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteVacationTypes() As String
            Get
                Return ResourceManager.GetString("DeleteVacationTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteWarningReason() As String
            Get
                Return ResourceManager.GetString("DeleteWarningReason", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteWarningReasons() As String
            Get
                Return ResourceManager.GetString("DeleteWarningReasons", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteWarningType() As String
            Get
                Return ResourceManager.GetString("DeleteWarningType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteWarningTypes() As String
            Get
                Return ResourceManager.GetString("DeleteWarningTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletewfemailtemplate() As String
            Get
                Return ResourceManager.GetString("Deletewfemailtemplate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletewfemailtemplaterule() As String
            Get
                Return ResourceManager.GetString("Deletewfemailtemplaterule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deletewfrequesttype() As String
            Get
                Return ResourceManager.GetString("Deletewfrequesttype", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Deleteworkpermit() As String
            Get
                Return ResourceManager.GetString("Deleteworkpermit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteWorkPermits() As String
            Get
                Return ResourceManager.GetString("DeleteWorkPermits", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteZeroMonthlyPayrollAllowances() As String
            Get
                Return ResourceManager.GetString("DeleteZeroMonthlyPayrollAllowances", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DeleteZeroMonthlyPayrollDeductions() As String
            Get
                Return ResourceManager.GetString("DeleteZeroMonthlyPayrollDeductions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Dental() As String
            Get
                Return ResourceManager.GetString("Dental", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Department() As String
            Get
                Return ResourceManager.GetString("Department", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DepartureTime() As String
            Get
                Return ResourceManager.GetString("DepartureTime", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Dependant() As String
            Get
                Return ResourceManager.GetString("Dependant", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantAgeAlerts() As String
            Get
                Return ResourceManager.GetString("DependantAgeAlerts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantEntitlement() As String
            Get
                Return ResourceManager.GetString("DependantEntitlement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantName() As String
            Get
                Return ResourceManager.GetString("DependantName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantOfficialDocument() As String
            Get
                Return ResourceManager.GetString("DependantOfficialDocument", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantRelation() As String
            Get
                Return ResourceManager.GetString("DependantRelation", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Dependants() As String
            Get
                Return ResourceManager.GetString("Dependants", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantsByAge() As String
            Get
                Return ResourceManager.GetString("DependantsByAge", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantType() As String
            Get
                Return ResourceManager.GetString("DependantType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantTypeCode() As String
            Get
                Return ResourceManager.GetString("DependantTypeCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantTypeName() As String
            Get
                Return ResourceManager.GetString("DependantTypeName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependantTypes() As String
            Get
                Return ResourceManager.GetString("DependantTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Dependent() As String
            Get
                Return ResourceManager.GetString("Dependent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependentsCoveredByMedicalInsurance() As String
            Get
                Return ResourceManager.GetString("DependentsCoveredByMedicalInsurance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DependentTypeExemption() As String
            Get
                Return ResourceManager.GetString("DependentTypeExemption", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Dept() As String
            Get
                Return ResourceManager.GetString("Dept", resourceCulture)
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

        Friend Shared ReadOnly Property DetailCode() As String
            Get
                Return ResourceManager.GetString("DetailCode", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Detailed() As String
            Get
                Return ResourceManager.GetString("Detailed", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Details() As String
            Get
                Return ResourceManager.GetString("Details", resourceCulture)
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

        Friend Shared ReadOnly Property DeviceType() As String
            Get
                Return ResourceManager.GetString("DeviceType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DialCode() As String
            Get
                Return ResourceManager.GetString("DialCode", resourceCulture)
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

        Friend Shared ReadOnly Property Difference() As String
            Get
                Return ResourceManager.GetString("Difference", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DisabledUserLog() As String
            Get
                Return ResourceManager.GetString("DisabledUserLog", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DisableForwardSignature() As String
            Get
                Return ResourceManager.GetString("DisableForwardSignature", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DisableUserLogInTimekeepingInterface() As String
            Get
                Return ResourceManager.GetString("DisableUserLogInTimekeepingInterface", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscardChanges() As String
            Get
                Return ResourceManager.GetString("DiscardChanges", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscardChangesMsg() As String
            Get
                Return ResourceManager.GetString("DiscardChangesMsg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscountPercent() As String
            Get
                Return ResourceManager.GetString("DiscountPercent", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DISCREPANCIES() As String
            Get
                Return ResourceManager.GetString("DISCREPANCIES", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscrepancyByMonth() As String
            Get
                Return ResourceManager.GetString("DiscrepancyByMonth", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscrepancyRounding() As String
            Get
                Return ResourceManager.GetString("DiscrepancyRounding", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscrepancyRules() As String
            Get
                Return ResourceManager.GetString("DiscrepancyRules", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscrepancyType() As String
            Get
                Return ResourceManager.GetString("DiscrepancyType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DiscrepancyTypeAlternate() As String
            Get
                Return ResourceManager.GetString("DiscrepancyTypeAlternate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Display() As String
            Get
                Return ResourceManager.GetString("Display", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DisplayAlternateNames() As String
            Get
                Return ResourceManager.GetString("DisplayAlternateNames", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DisplayCalenderType() As String
            Get
                Return ResourceManager.GetString("DisplayCalenderType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DisplayPrimaryNames() As String
            Get
                Return ResourceManager.GetString("DisplayPrimaryNames", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Division() As String
            Get
                Return ResourceManager.GetString("Division", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Document() As String
            Get
                Return ResourceManager.GetString("Document", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DocumentNo() As String
            Get
                Return ResourceManager.GetString("DocumentNo", resourceCulture)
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

        Friend Shared ReadOnly Property DocumentReport() As String
            Get
                Return ResourceManager.GetString("DocumentReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Documents() As String
            Get
                Return ResourceManager.GetString("Documents", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DocumentType() As String
            Get
                Return ResourceManager.GetString("DocumentType", resourceCulture)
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

        Friend Shared ReadOnly Property DocumentUpload() As String
            Get
                Return ResourceManager.GetString("DocumentUpload", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DonotAdd() As String
            Get
                Return ResourceManager.GetString("DonotAdd", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DontDelete() As String
            Get
                Return ResourceManager.GetString("DontDelete", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DontPost() As String
            Get
                Return ResourceManager.GetString("DontPost", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DontSave() As String
            Get
                Return ResourceManager.GetString("DontSave", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DoubleSwipeInterval() As String
            Get
                Return ResourceManager.GetString("DoubleSwipeInterval", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Download() As String
            Get
                Return ResourceManager.GetString("Download", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DoYouWantToDiscardChanges() As String
            Get
                Return ResourceManager.GetString("DoYouWantToDiscardChanges", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Due() As String
            Get
                Return ResourceManager.GetString("Due", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DueDay() As String
            Get
                Return ResourceManager.GetString("DueDay", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DueIncreaseDate() As String
            Get
                Return ResourceManager.GetString("DueIncreaseDate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DueSal_() As String
            Get
                Return ResourceManager.GetString("DueSal_", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DueSalary() As String
            Get
                Return ResourceManager.GetString("DueSalary", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DueVacationDaysCost() As String
            Get
                Return ResourceManager.GetString("DueVacationDaysCost", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DuplicateVacationType() As String
            Get
                Return ResourceManager.GetString("DuplicateVacationType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Duration() As String
            Get
                Return ResourceManager.GetString("Duration", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DurationH() As String
            Get
                Return ResourceManager.GetString("DurationH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DutyRoster() As String
            Get
                Return ResourceManager.GetString("DutyRoster", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DynamicFields() As String
            Get
                Return ResourceManager.GetString("DynamicFields", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EarlyArrivals() As String
            Get
                Return ResourceManager.GetString("EarlyArrivals", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EarlyDepartureHours() As String
            Get
                Return ResourceManager.GetString("EarlyDepartureHours", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EarlyDepartures() As String
            Get
                Return ResourceManager.GetString("EarlyDepartures", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Edit() As String
            Get
                Return ResourceManager.GetString("Edit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditAdminUnit() As String
            Get
                Return ResourceManager.GetString("EditAdminUnit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditAdminUnitLevel() As String
            Get
                Return ResourceManager.GetString("EditAdminUnitLevel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editagegroup() As String
            Get
                Return ResourceManager.GetString("Editagegroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditAllowance() As String
            Get
                Return ResourceManager.GetString("EditAllowance", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditBank() As String
            Get
                Return ResourceManager.GetString("EditBank", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditBankBranch() As String
            Get
                Return ResourceManager.GetString("EditBankBranch", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editboaccount() As String
            Get
                Return ResourceManager.GetString("Editboaccount", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editboallowancemapping() As String
            Get
                Return ResourceManager.GetString("Editboallowancemapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editbodeductionmapping() As String
            Get
                Return ResourceManager.GetString("Editbodeductionmapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editboduesalarymapping() As String
            Get
                Return ResourceManager.GetString("Editboduesalarymapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editboindemnitymapping() As String
            Get
                Return ResourceManager.GetString("Editboindemnitymapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditBonusSalaryRule() As String
            Get
                Return ResourceManager.GetString("EditBonusSalaryRule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editbostatisticmapping() As String
            Get
                Return ResourceManager.GetString("Editbostatisticmapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editbotcodesetup() As String
            Get
                Return ResourceManager.GetString("Editbotcodesetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editboticketmapping() As String
            Get
                Return ResourceManager.GetString("Editboticketmapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editbovacationtypemapping() As String
            Get
                Return ResourceManager.GetString("Editbovacationtypemapping", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editbovouchertypesetup() As String
            Get
                Return ResourceManager.GetString("Editbovouchertypesetup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditContractType() As String
            Get
                Return ResourceManager.GetString("EditContractType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editcostitem() As String
            Get
                Return ResourceManager.GetString("Editcostitem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editcoursestate() As String
            Get
                Return ResourceManager.GetString("Editcoursestate", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditCustodyitem() As String
            Get
                Return ResourceManager.GetString("EditCustodyitem", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditCustomeDataSource() As String
            Get
                Return ResourceManager.GetString("EditCustomeDataSource", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditCustomReport() As String
            Get
                Return ResourceManager.GetString("EditCustomReport", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditCustomReportComputedField() As String
            Get
                Return ResourceManager.GetString("EditCustomReportComputedField", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditDeduction() As String
            Get
                Return ResourceManager.GetString("EditDeduction", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditDegree() As String
            Get
                Return ResourceManager.GetString("EditDegree", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editemailrule() As String
            Get
                Return ResourceManager.GetString("Editemailrule", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditEmployee() As String
            Get
                Return ResourceManager.GetString("EditEmployee", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditEmployeeMovement() As String
            Get
                Return ResourceManager.GetString("EditEmployeeMovement", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditEmployeePrePayment() As String
            Get
                Return ResourceManager.GetString("EditEmployeePrePayment", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditEmployeeProfile() As String
            Get
                Return ResourceManager.GetString("EditEmployeeProfile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editemployeerecognitions() As String
            Get
                Return ResourceManager.GetString("Editemployeerecognitions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditEmployeeSuspension() As String
            Get
                Return ResourceManager.GetString("EditEmployeeSuspension", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property editemployeesuspensions() As String
            Get
                Return ResourceManager.GetString("editemployeesuspensions", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditEmployeeTicketView() As String
            Get
                Return ResourceManager.GetString("EditEmployeeTicketView", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Editemployeetype() As String
            Get
                Return ResourceManager.GetString("Editemployeetype", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditEmployeeVacationEntity() As String
            Get
                Return ResourceManager.GetString("EditEmployeeVacationEntity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditEmployeeWarnings() As String
            Get
                Return ResourceManager.GetString("EditEmployeeWarnings", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property EditEmploymentChecklist() As String
            Get
                Return ResourceManager.GetString("EditEmploymentChecklist", resourceCulture)
            End Get
        End Property

    End Class
End Namespace
