Option Strict On
Option Explicit On

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Returns the mapping view for the BayanEntities.EmployeeOfficialDocumentAttachments
        ''' entity set as a pair. The key is the entity set name, and the value is the Entity SQL
        ''' query that builds each EmployeeOfficialDocumentAttachment entity from one store row. The
        ''' key is typed as a literal and is not derived from the query text, so renaming the set or
        ''' the store table means editing both places by hand.
        ''' </summary>
        Private Function GetView355() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The inner SELECT renames each store column with an entity prefix, and the outer
            ' SELECT VALUE passes those aliases to the
            ' BayanModel.EmployeeOfficialDocumentAttachment constructor. Entity SQL matches
            ' constructor arguments by position, so the seven arguments must stay in the order the
            ' model declares its properties. Swapping PageNumber and Attachment, for example,
            ' would pass each value to the wrong property or fail type checking.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeOfficialDocumentAttachments", "
    SELECT VALUE -- Constructing EmployeeOfficialDocumentAttachments
        [BayanModel.EmployeeOfficialDocumentAttachment](T1.EmployeeOfficialDocumentAttachment_ClusterCode, T1.EmployeeOfficialDocumentAttachment_PropertyCode, T1.EmployeeOfficialDocumentAttachment_EmployeeNumber, T1.EmployeeOfficialDocumentAttachment_DocumentTypeCode, T1.EmployeeOfficialDocumentAttachment_PageNumber, T1.EmployeeOfficialDocumentAttachment_Attachment, T1.EmployeeOfficialDocumentAttachment_AttachmentType)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeOfficialDocumentAttachment_ClusterCode, 
            T.PropertyCode AS EmployeeOfficialDocumentAttachment_PropertyCode, 
            T.EmployeeNumber AS EmployeeOfficialDocumentAttachment_EmployeeNumber, 
            T.DocumentTypeCode AS EmployeeOfficialDocumentAttachment_DocumentTypeCode, 
            T.PageNumber AS EmployeeOfficialDocumentAttachment_PageNumber, 
            T.Attachment AS EmployeeOfficialDocumentAttachment_Attachment, 
            T.AttachmentType AS EmployeeOfficialDocumentAttachment_AttachmentType, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeOfficialDocumentAttachments AS T
    ) AS T1")
        End Function
        ''' <summary>
        ''' Returns the view pair for BayanEntities.EmployeePrevJobs, built the same way as the
        ''' attachment view above. It reads every row of BayanModelStoreContainer.EmployeePrevJobs
        ''' without a filter, so each stored row becomes exactly one EmployeePrevJob entity. An
        ''' empty table yields an empty entity set rather than an error.
        ''' </summary>
        Private Function GetView356() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The constructor receives ten positional arguments, running from ClusterCode through
            ' PrevJobDocumentType. The aliases follow the pattern EmployeePrevJob_ plus the column
            ' name. For example, the store column StartDate travels as EmployeePrevJob_StartDate
            ' and is passed as the fourth argument. Adding a column means adding both the alias
            ' line and the constructor argument at the matching position.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeePrevJobs", "
    SELECT VALUE -- Constructing EmployeePrevJobs
        [BayanModel.EmployeePrevJob](T1.EmployeePrevJob_ClusterCode, T1.EmployeePrevJob_PropertyCode, T1.EmployeePrevJob_EmployeeNumber, T1.EmployeePrevJob_StartDate, T1.EmployeePrevJob_EndDate, T1.EmployeePrevJob_Employer, T1.EmployeePrevJob_Occupation, T1.EmployeePrevJob_TerminationReason, T1.EmployeePrevJob_PrevJobDocument, T1.EmployeePrevJob_PrevJobDocumentType)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeePrevJob_ClusterCode, 
            T.PropertyCode AS EmployeePrevJob_PropertyCode, 
            T.EmployeeNumber AS EmployeePrevJob_EmployeeNumber, 
            T.StartDate AS EmployeePrevJob_StartDate, 
            T.EndDate AS EmployeePrevJob_EndDate, 
            T.Employer AS EmployeePrevJob_Employer, 
            T.Occupation AS EmployeePrevJob_Occupation, 
            T.TerminationReason AS EmployeePrevJob_TerminationReason, 
            T.PrevJobDocument AS EmployeePrevJob_PrevJobDocument, 
            T.PrevJobDocumentType AS EmployeePrevJob_PrevJobDocumentType, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeePrevJobs AS T
    ) AS T1")
        End Function
        ''' <summary>
        ''' Returns the view pair for BayanEntities.Employees, the widest of these views. It uses a
        ''' StringBuilder where the other methods return a literal directly, but the builder
        ''' receives a single Append. The result is therefore the same query text a direct literal
        ''' would give. The pair is formed only after the whole text has been appended.
        ''' </summary>
        Private Function GetView357() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The 13600 passed here is only the builder's starting capacity. If the appended text
            ' is longer, the builder grows on its own, so a wrong figure affects allocation and
            ' never the query content. If the query is extended, the number does not need to
            ' change for the code to stay correct.
            Dim SelectCommand As System.Text.StringBuilder = New System.Text.StringBuilder(13600)
            ' The VB multi-line literal keeps its line breaks inside the query text. This matters
            ' because the Entity SQL comment beginning with "--" runs to the end of its line. If
            ' the text were joined onto one line, that comment would swallow the constructor call
            ' and the FROM clause. Entity SQL ignores the extra indentation and newlines. Each
            ' Employee property appears twice, once in the constructor and once as an aliased
            ' column, so both lists must be changed together.
            SelectCommand.Append("
    SELECT VALUE -- Constructing Employees
        [BayanModel.Employee](T1.Employee_ClusterCode, T1.Employee_PropertyCode, T1.Employee_EmployeeNumber, T1.Employee_EmployeeName1, T1.Employee_EmployeeName2, T1.Employee_EmployeeName3, T1.Employee_EmployeeName4, T1.Employee_EmployeeFullName, T1.Employee_EmployeeShortName, T1.Employee_EmployeeName1Alternate, T1.Employee_EmployeeName2Alternate, T1.Employee_EmployeeName3Alternate, T1.Employee_EmployeeName4Alternate, T1.Employee_EmployeeFullNameAlternate, T1.Employee_EmployeeShortNameAlternate, T1.Employee_EmployeeTypeCode, T1.Employee_EmployeeStateCode, T1.Employee_Archived, T1.Employee_OccupationCode, T1.Employee_DefaultShiftCode, T1.Employee_StartDate, T1.Employee_CorporateStartDate, T1.Employee_GenderCode, T1.Employee_MaritalStateCode, T1.Employee_NationalityCode, T1.Employee_ReligionCode, T1.Employee_GradeCode, T1.Employee_BloodTypeCode, T1.Employee_HealthStateCode, T1.Employee_HirePointCode, T1.Employee_HireSourceCode, T1.Employee_SalutationCode, T1.Employee_FixedSCAmount, T1.Employee_SCAmount, T1.Employee_SCPoints, T1.Employee_CurrencyCode, T1.Employee_StartBasicSalary, T1.Employee_CurrentBasicSalary, T1.Employee_MIMember, T1.Employee_MIClassCode, T1.Employee_MIEmployeeShare, T1.Employee_MIEmployerShare, T1.Employee_MINumber, T1.Employee_LifeInsurance, T1.Employee_LIPolicyNumber, T1.Employee_TicketEntitlement, T1.Employee_SSMember, T1.Employee_SSNumber, T1.Employee_SSEnrollmentDate, T1.Employee_SSSalary, T1.Employee_SSReturn, T1.Employee_SSEmployeeShare, T1.Employee_SSEmployerShare, T1.Employee_IncomeTaxNumber, T1.Employee_DeductIncomeTax, T1.Employee_ReturnIncomeTax, T1.Employee_BirthDate, T1.Employee_BirthPlace, T1.Employee_City, T1.Employee_Address, T1.Employee_AddressAlternate, T1.Employee_POBox, T1.Employee_PostalCode, T1.Employee_HomePhone, T1.Employee_MobileNumber, T1.Employee_Email, T1.Employee_NationalNumber, T1.Employee_LockerNumber, T1.Employee_LockerCombination, T1.Employee_MedicalCheckupRequired, T1.Employee_CompanyMobile, T1.Employee_CompanyMobileNumber, T1.Employee_MotherName, T1.Employee_OriginTown, T1.Employee_GuestContact, T1.Employee_Foreigner, T1.Employee_EligibleForBonus, T1.Employee_AttendanceRecord, T1.Employee_TKNumber, T1.Employee_TKNumber2, T1.Employee_TKShortCode, T1.Employee_EmployeePhoto, T1.Employee_LoginPassword, T1.Employee_Evaluated, T1.Employee_EvaluationDate, T1.Employee_EvaluatedBy, T1.Employee_EvaluationNotes, T1.Employee_DICover, T1.Employee_OICover, T1.Employee_OffDay1, T1.Employee_OffDay2, T1.Employee_FixedIncomeTax, T1.Employee_FixedIncomeTaxAmount, T1.Employee_EligibleForIndemnity, T1.Employee_Student, T1.Employee_OffDaysPerMonth, T1.Employee_ContractCode, T1.Employee_ContractStartDate, T1.Employee_ContractEndDate, T1.Employee_ContractReference, T1.Employee_ContractComments, T1.Employee_LifeInsuranceCoverageAmount, T1.Employee_DailyMealsLimit, T1.Employee_Remarks, T1.Employee_TerminationDate, T1.Employee_EmployeeStandardName, T1.Employee_EmployeeStandardNameAlternate, T1.Employee_ExcludeFromAttendanceSheet, T1.Employee_TicketClassCode, T1.Employee_TicketSectorCode, T1.Employee_MonthsPerTicketEntitlement, T1.Employee_CommonCode, T1.Employee_MOLNumber, T1.Employee_EmergencyContact, T1.Employee_Signature, T1.Employee_BusinessEmail, T1.Employee_SponserCode, T1.Employee_WorkPermitCode, T1.Employee_IndemnityStartDate, T1.Employee_HRRemarks, T1.Employee_IndemnityPreviousUnpaidDays, T1.Employee_InterfaceCode, T1.Employee_OnVacation, T1.Employee_PreviousIndemnityNotPaid, T1.Employee_CorporateStartDateAffectsIndemnitySlicesOnly, T1.Employee_GroupID, T1.Employee_UnitID, T1.Employee_PayrollUnitPropertyCode, T1.Employee_PayrollUnitID, T1.Employee_ContractMaritalStateCode, T1.Employee_LevelStartDate, T1.Employee_WFForwardToPropertyCode, T1.Employee_WFForwardToEmployeeNumber, T1.Employee_WFForwardStartDate, T1.Employee_WFForwardEndDate, T1.Employee_EligibleForOvertime, T1.Employee_WFDashboardSettings, T1.Employee_EmployeeMenuRights, T1.Employee_OvertimeCompensationMethodID, T1.Employee_EmployeeFlags, T1.Employee_DefaultLanguageCode, T1.Employee_PasswordBlocked, T1.Employee_PasswordNeverExpires, T1.Employee_PasswordExpired, T1.Employee_PasswordRetriesCount, T1.Employee_LastFailedLogin, T1.Employee_LastLoginDate, T1.Employee_IsAuthorizedEmployee, T1.Employee_SQLLoginName, T1.Employee_PasswordLastChangeDate, T1.Employee_BOTCodeValue)
    FROM (
        SELECT 
            T.ClusterCode AS Employee_ClusterCode, 
            T.PropertyCode AS Employee_PropertyCode, 
            T.EmployeeNumber AS Employee_EmployeeNumber, 
            T.EmployeeName1 AS Employee_EmployeeName1, 
            T.EmployeeName2 AS Employee_EmployeeName2, 
            T.EmployeeName3 AS Employee_EmployeeName3, 
            T.EmployeeName4 AS Employee_EmployeeName4, 
            T.EmployeeFullName AS Employee_EmployeeFullName, 
            T.EmployeeShortName AS Employee_EmployeeShortName, 
            T.EmployeeName1Alternate AS Employee_EmployeeName1Alternate, 
            T.EmployeeName2Alternate AS Employee_EmployeeName2Alternate, 
            T.EmployeeName3Alternate AS Employee_EmployeeName3Alternate, 
            T.EmployeeName4Alternate AS Employee_EmployeeName4Alternate, 
            T.EmployeeFullNameAlternate AS Employee_EmployeeFullNameAlternate, 
            T.EmployeeShortNameAlternate AS Employee_EmployeeShortNameAlternate, 
            T.EmployeeTypeCode AS Employee_EmployeeTypeCode, 
            T.EmployeeStateCode AS Employee_EmployeeStateCode, 
            T.Archived AS Employee_Archived, 
            T.OccupationCode AS Employee_OccupationCode, 
            T.DefaultShiftCode AS Employee_DefaultShiftCode, 
            T.StartDate AS Employee_StartDate, 
            T.CorporateStartDate AS Employee_CorporateStartDate, 
            T.GenderCode AS Employee_GenderCode, 
            T.MaritalStateCode AS Employee_MaritalStateCode, 
            T.NationalityCode AS Employee_NationalityCode, 
            T.ReligionCode AS Employee_ReligionCode, 
            T.GradeCode AS Employee_GradeCode, 
            T.BloodTypeCode AS Employee_BloodTypeCode, 
            T.HealthStateCode AS Employee_HealthStateCode, 
            T.HirePointCode AS Employee_HirePointCode, 
            T.HireSourceCode AS Employee_HireSourceCode, 
            T.SalutationCode AS Employee_SalutationCode, 
            T.FixedSCAmount AS Employee_FixedSCAmount, 
            T.SCAmount AS Employee_SCAmount, 
            T.SCPoints AS Employee_SCPoints, 
            T.CurrencyCode AS Employee_CurrencyCode, 
            T.StartBasicSalary AS Employee_StartBasicSalary, 
            T.CurrentBasicSalary AS Employee_CurrentBasicSalary, 
            T.MIMember AS Employee_MIMember, 
            T.MIClassCode AS Employee_MIClassCode, 
            T.MIEmployeeShare AS Employee_MIEmployeeShare, 
            T.MIEmployerShare AS Employee_MIEmployerShare, 
            T.MINumber AS Employee_MINumber, 
            T.LifeInsurance AS Employee_LifeInsurance, 
            T.LIPolicyNumber AS Employee_LIPolicyNumber, 
            T.TicketEntitlement AS Employee_TicketEntitlement, 
            T.SSMember AS Employee_SSMember, 
            T.SSNumber AS Employee_SSNumber, 
            T.SSEnrollmentDate AS Employee_SSEnrollmentDate, 
            T.SSSalary AS Employee_SSSalary, 
            T.SSReturn AS Employee_SSReturn, 
            T.SSEmployeeShare AS Employee_SSEmployeeShare, 
            T.SSEmployerShare AS Employee_SSEmployerShare, 
            T.IncomeTaxNumber AS Employee_IncomeTaxNumber, 
            T.DeductIncomeTax AS Employee_DeductIncomeTax, 
            T.ReturnIncomeTax AS Employee_ReturnIncomeTax, 
            T.BirthDate AS Employee_BirthDate, 
            T.BirthPlace AS Employee_BirthPlace, 
            T.City AS Employee_City, 
            T.Address AS Employee_Address, 
            T.AddressAlternate AS Employee_AddressAlternate, 
            T.POBox AS Employee_POBox, 
            T.PostalCode AS Employee_PostalCode, 
            T.HomePhone AS Employee_HomePhone, 
            T.MobileNumber AS Employee_MobileNumber, 
            T.Email AS Employee_Email, 
            T.NationalNumber AS Employee_NationalNumber, 
            T.LockerNumber AS Employee_LockerNumber, 
            T.LockerCombination AS Employee_LockerCombination, 
            T.MedicalCheckupRequired AS Employee_MedicalCheckupRequired, 
            T.CompanyMobile AS Employee_CompanyMobile, 
            T.CompanyMobileNumber AS Employee_CompanyMobileNumber, 
            T.MotherName AS Employee_MotherName, 
            T.OriginTown AS Employee_OriginTown, 
            T.GuestContact AS Employee_GuestContact, 
            T.Foreigner AS Employee_Foreigner, 
            T.EligibleForBonus AS Employee_EligibleForBonus, 
            T.AttendanceRecord AS Employee_AttendanceRecord, 
            T.TKNumber AS Employee_TKNumber, 
            T.TKNumber2 AS Employee_TKNumber2, 
            T.TKShortCode AS Employee_TKShortCode, 
            T.EmployeePhoto AS Employee_EmployeePhoto, 
            T.LoginPassword AS Employee_LoginPassword, 
            T.Evaluated AS Employee_Evaluated, 
            T.EvaluationDate AS Employee_EvaluationDate, 
            T.EvaluatedBy AS Employee_EvaluatedBy, 
            T.EvaluationNotes AS Employee_EvaluationNotes, 
            T.DICover AS Employee_DICover, 
            T.OICover AS Employee_OICover, 
            T.OffDay1 AS Employee_OffDay1, 
            T.OffDay2 AS Employee_OffDay2, 
            T.FixedIncomeTax AS Employee_FixedIncomeTax, 
            T.FixedIncomeTaxAmount AS Employee_FixedIncomeTaxAmount, 
            T.EligibleForIndemnity AS Employee_EligibleForIndemnity, 
            T.Student AS Employee_Student, 
            T.OffDaysPerMonth AS Employee_OffDaysPerMonth, 
            T.ContractCode AS Employee_ContractCode, 
            T.ContractStartDate AS Employee_ContractStartDate, 
            T.ContractEndDate AS Employee_ContractEndDate, 
            T.ContractReference AS Employee_ContractReference, 
            T.ContractComments AS Employee_ContractComments, 
            T.LifeInsuranceCoverageAmount AS Employee_LifeInsuranceCoverageAmount, 
            T.DailyMealsLimit AS Employee_DailyMealsLimit, 
            T.Remarks AS Employee_Remarks, 
            T.TerminationDate AS Employee_TerminationDate, 
            T.EmployeeStandardName AS Employee_EmployeeStandardName, 
            T.EmployeeStandardNameAlternate AS Employee_EmployeeStandardNameAlternate, 
            T.ExcludeFromAttendanceSheet AS Employee_ExcludeFromAttendanceSheet, 
            T.TicketClassCode AS Employee_TicketClassCode, 
            T.TicketSectorCode AS Employee_TicketSectorCode, 
            T.MonthsPerTicketEntitlement AS Employee_MonthsPerTicketEntitlement, 
            T.CommonCode AS Employee_CommonCode, 
            T.MOLNumber AS Employee_MOLNumber, 
            T.EmergencyContact AS Employee_EmergencyContact, 
            T.Signature AS Employee_Signature, 
            T.BusinessEmail AS Employee_BusinessEmail, 
            T.SponserCode AS Employee_SponserCode, 
            T.WorkPermitCode AS Employee_WorkPermitCode, 
            T.IndemnityStartDate AS Employee_IndemnityStartDate, 
            T.HRRemarks AS Employee_HRRemarks, 
            T.IndemnityPreviousUnpaidDays AS Employee_IndemnityPreviousUnpaidDays, 
            T.InterfaceCode AS Employee_InterfaceCode, 
            T.OnVacation AS Employee_OnVacation, 
            T.PreviousIndemnityNotPaid AS Employee_PreviousIndemnityNotPaid, 
            T.CorporateStartDateAffectsIndemnitySlicesOnly AS Employee_CorporateStartDateAffectsIndemnitySlicesOnly, 
            T.GroupID AS Employee_GroupID, 
            T.UnitID AS Employee_UnitID, 
            T.PayrollUnitPropertyCode AS Employee_PayrollUnitPropertyCode, 
            T.PayrollUnitID AS Employee_PayrollUnitID, 
            T.ContractMaritalStateCode AS Employee_ContractMaritalStateCode, 
            T.LevelStartDate AS Employee_LevelStartDate, 
            T.WFForwardToPropertyCode AS Employee_WFForwardToPropertyCode, 
            T.WFForwardToEmployeeNumber AS Employee_WFForwardToEmployeeNumber, 
            T.WFForwardStartDate AS Employee_WFForwardStartDate, 
            T.WFForwardEndDate AS Employee_WFForwardEndDate, 
            T.EligibleForOvertime AS Employee_EligibleForOvertime, 
            T.WFDashboardSettings AS Employee_WFDashboardSettings, 
            T.EmployeeMenuRights AS Employee_EmployeeMenuRights, 
            T.OvertimeCompensationMethodID AS Employee_OvertimeCompensationMethodID, 
            T.EmployeeFlags AS Employee_EmployeeFlags, 
            T.DefaultLanguageCode AS Employee_DefaultLanguageCode, 
            T.PasswordBlocked AS Employee_PasswordBlocked, 
            T.PasswordNeverExpires AS Employee_PasswordNeverExpires, 
            T.PasswordExpired AS Employee_PasswordExpired, 
            T.PasswordRetriesCount AS Employee_PasswordRetriesCount, 
            T.LastFailedLogin AS Employee_LastFailedLogin, 
            T.LastLoginDate AS Employee_LastLoginDate, 
            T.IsAuthorizedEmployee AS Employee_IsAuthorizedEmployee, 
            T.SQLLoginName AS Employee_SQLLoginName, 
            T.PasswordLastChangeDate AS Employee_PasswordLastChangeDate, 
            T.BOTCodeValue AS Employee_BOTCodeValue, 
            True AS _from0
        FROM BayanModelStoreContainer.Employees AS T
    ) AS T1")

            ' Pairs the literal set name BayanEntities.Employees with the text accumulated in the
            ' builder. ToString is called once, here, after all appending is finished. The key is
            ' not read from the query, so it must be kept matching the entity set name by hand, as
            ' in the other view methods.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.Employees", SelectCommand.ToString)
        End Function
        ''' <summary>
        ''' Returns the view pair for BayanEntities.EmployeeTickets. It reads the store table
        ''' EmployeeTickets in full and constructs one EmployeeTicket per row. Like every view here,
        ''' it is private, so only code inside this class can reach it.
        ''' </summary>
        Private Function GetView358() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Fourteen positional arguments feed BayanModel.EmployeeTicket, from ClusterCode to
            ' WFRequestID. As in every view in this class, the inner query also projects the
            ' constant column "True AS _from0". The constructor never consumes that column, so it
            ' does not change the entity that is built. Removing it or reordering it relative to
            ' the other columns leaves the constructor arguments unaffected, because they are
            ' referenced by alias.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeTickets", "
    SELECT VALUE -- Constructing EmployeeTickets
        [BayanModel.EmployeeTicket](T1.EmployeeTicket_ClusterCode, T1.EmployeeTicket_PropertyCode, T1.EmployeeTicket_EmployeeNumber, T1.EmployeeTicket_AdjustmentFlag, T1.EmployeeTicket_AgeGroupCode, T1.EmployeeTicket_TicketDate, T1.EmployeeTicket_Credit, T1.EmployeeTicket_TicketCount, T1.EmployeeTicket_TicketCost, T1.EmployeeTicket_TicketDescription, T1.EmployeeTicket_PayMonth, T1.EmployeeTicket_Posted, T1.EmployeeTicket_AddedBySystem, T1.EmployeeTicket_WFRequestID)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeTicket_ClusterCode, 
            T.PropertyCode AS EmployeeTicket_PropertyCode, 
            T.EmployeeNumber AS EmployeeTicket_EmployeeNumber, 
            T.AdjustmentFlag AS EmployeeTicket_AdjustmentFlag, 
            T.AgeGroupCode AS EmployeeTicket_AgeGroupCode, 
            T.TicketDate AS EmployeeTicket_TicketDate, 
            T.Credit AS EmployeeTicket_Credit, 
            T.TicketCount AS EmployeeTicket_TicketCount, 
            T.TicketCost AS EmployeeTicket_TicketCost, 
            T.TicketDescription AS EmployeeTicket_TicketDescription, 
            T.PayMonth AS EmployeeTicket_PayMonth, 
            T.Posted AS EmployeeTicket_Posted, 
            T.AddedBySystem AS EmployeeTicket_AddedBySystem, 
            T.WFRequestID AS EmployeeTicket_WFRequestID, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeTickets AS T
    ) AS T1")
        End Function
        ''' <summary>
        ''' Returns the view pair for BayanEntities.EmployeeTypes. It maps the store table
        ''' EmployeeTypes column for column onto the BayanModel.EmployeeType entity with no joins or
        ''' conditions.
        ''' </summary>
        Private Function GetView359() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The eight arguments run from ClusterCode through BOTCodeValue in model property
            ' order. For instance, the store column UseSegmentedEmployeeNumbering becomes
            ' EmployeeType_UseSegmentedEmployeeNumbering and is passed sixth. Each alias is
            ' prefixed with the entity name, so identically named columns such as BOTCodeValue in
            ' Employees and EmployeeTypes stay distinct within their own query.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeTypes", "
    SELECT VALUE -- Constructing EmployeeTypes
        [BayanModel.EmployeeType](T1.EmployeeType_ClusterCode, T1.EmployeeType_PropertyCode, T1.EmployeeType_EmployeeTypeCode, T1.EmployeeType_EmployeeTypeName, T1.EmployeeType_EmployeeTypeNameAlternate, T1.EmployeeType_UseSegmentedEmployeeNumbering, T1.EmployeeType_PaymentDurationCode, T1.EmployeeType_BOTCodeValue)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeType_ClusterCode, 
            T.PropertyCode AS EmployeeType_PropertyCode, 
            T.EmployeeTypeCode AS EmployeeType_EmployeeTypeCode, 
            T.EmployeeTypeName AS EmployeeType_EmployeeTypeName, 
            T.EmployeeTypeNameAlternate AS EmployeeType_EmployeeTypeNameAlternate, 
            T.UseSegmentedEmployeeNumbering AS EmployeeType_UseSegmentedEmployeeNumbering, 
            T.PaymentDurationCode AS EmployeeType_PaymentDurationCode, 
            T.BOTCodeValue AS EmployeeType_BOTCodeValue, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeTypes AS T
    ) AS T1")
        End Function
        ''' <summary>
        ''' Returns the view pair for BayanEntities.EmployeeVacationBalances. Each row of the
        ''' EmployeeVacationBalances store table is turned into one EmployeeVacationBalance entity.
        ''' No filtering or aggregation happens in the view itself.
        ''' </summary>
        Private Function GetView360() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' There are five arguments: ClusterCode, PropertyCode, EmployeeNumber,
            ' VacationTypeCode and CurrentBalance, in that order. For example, a store row holding
            ' a CurrentBalance value yields an entity whose fifth constructor argument is that
            ' same value, passed through unchanged via the alias
            ' EmployeeVacationBalance_CurrentBalance.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeVacationBalances", "
    SELECT VALUE -- Constructing EmployeeVacationBalances
        [BayanModel.EmployeeVacationBalance](T1.EmployeeVacationBalance_ClusterCode, T1.EmployeeVacationBalance_PropertyCode, T1.EmployeeVacationBalance_EmployeeNumber, T1.EmployeeVacationBalance_VacationTypeCode, T1.EmployeeVacationBalance_CurrentBalance)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeVacationBalance_ClusterCode, 
            T.PropertyCode AS EmployeeVacationBalance_PropertyCode, 
            T.EmployeeNumber AS EmployeeVacationBalance_EmployeeNumber, 
            T.VacationTypeCode AS EmployeeVacationBalance_VacationTypeCode, 
            T.CurrentBalance AS EmployeeVacationBalance_CurrentBalance, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeVacationBalances AS T
    ) AS T1")
        End Function
        ''' <summary>
        ''' Returns the view pair for BayanEntities.EmployeeVacationEntitlements, read directly from
        ''' the store table of the same name. It follows the same pattern as the other views: the
        ''' inner query renames the columns, and the outer query constructs the entity.
        ''' </summary>
        Private Function GetView361() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The six positional arguments end with EntitlementDays and Fixed. Any change to the
            ' BayanModel.EmployeeVacationEntitlement properties must be mirrored in both the
            ' constructor argument list and the inner SELECT column list. The alias names are the
            ' only link between the two, so a misspelled alias makes the query text invalid.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeVacationEntitlements", "
    SELECT VALUE -- Constructing EmployeeVacationEntitlements
        [BayanModel.EmployeeVacationEntitlement](T1.EmployeeVacationEntitlement_ClusterCode, T1.EmployeeVacationEntitlement_PropertyCode, T1.EmployeeVacationEntitlement_EmployeeNumber, T1.EmployeeVacationEntitlement_VacationTypeCode, T1.EmployeeVacationEntitlement_EntitlementDays, T1.EmployeeVacationEntitlement_Fixed)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeVacationEntitlement_ClusterCode, 
            T.PropertyCode AS EmployeeVacationEntitlement_PropertyCode, 
            T.EmployeeNumber AS EmployeeVacationEntitlement_EmployeeNumber, 
            T.VacationTypeCode AS EmployeeVacationEntitlement_VacationTypeCode, 
            T.EntitlementDays AS EmployeeVacationEntitlement_EntitlementDays, 
            T.Fixed AS EmployeeVacationEntitlement_Fixed, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeVacationEntitlements AS T
    ) AS T1")
        End Function
    End Class
End Namespace
