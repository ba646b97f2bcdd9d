' Supplies Entity Framework with ready-made mapping views, one per store entity set, so the view
' text does not have to be worked out from the mapping at run time. Each GetViewN function returns
' a pair: the key is a store set qualified by BayanModelStoreContainer, and the value is an Entity
' SQL query that builds rows of that set from the same-named set in the BayanEntities container.
' The functions share no state and can be called in any order. Each returns a new string on every
' call. The long views are assembled in a StringBuilder and the short ones are written as a single
' literal, but both forms produce a complete query.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
    Inherits System.Data.Mapping.EntityViewContainer

    ''' <summary>
    ''' Builds the view for the EmployeeDependants store set by mapping each dependant entity in
    ''' BayanEntities.EmployeeDependants, column for column, to the store type of the same name. The
    ''' returned text is read as Entity SQL, so the appended pieces must join into exactly one valid
    ''' query. A dropped or reordered piece breaks parsing or shifts a column into the wrong
    ''' property.
    ''' </summary>
    Private Function GetView17() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' The capacity is only the builder's first buffer size. If the appended text is longer or
        ' shorter, the builder grows or leaves space unused, so editing the query does not require
        ' this number to match its new length.
        Dim builder As New System.Text.StringBuilder(2692)
        ' The line break after "-- Constructing EmployeeDependants" is part of the query text. In
        ' Entity SQL, "--" starts a comment that runs to the end of the line, so without that
        ' break the type constructor and the whole FROM clause would be commented out.
        builder.Append("
    SELECT VALUE -- Constructing EmployeeDependants
        [BayanModel.Store")
        ' The pieces are cut at fixed widths, not at token boundaries. For example, this piece
        ' ends with "T1.EmployeeDependants_Pr" and the next one starts with "opertyCode", which
        ' together form T1.EmployeeDependants_PropertyCode. When renaming a column, search across
        ' neighbouring Append calls rather than within one.
        builder.Append(".EmployeeDependants](T1.EmployeeDependants_ClusterCode, T1.EmployeeDependants_Pr")
        builder.Append("opertyCode, T1.EmployeeDependants_EmployeeNumber, T1.EmployeeDependants_Dependan")
        builder.Append("tNumber, T1.EmployeeDependants_DependantTypeCode, T1.EmployeeDependants_Dependan")
        builder.Append("tName, T1.EmployeeDependants_DependantNameAlternate, T1.EmployeeDependants_Birth")
        builder.Append("Date, T1.EmployeeDependants_BirthPlace, T1.EmployeeDependants_InformDate, T1.Emp")
        builder.Append("loyeeDependants_Student, T1.EmployeeDependants_EligibleForIncometaxExemption, T1")
        builder.Append(".EmployeeDependants_MIBeneficiary, T1.EmployeeDependants_MIBenefitDate, T1.Emplo")
        builder.Append("yeeDependants_FullyCoveredByEmployer, T1.EmployeeDependants_FullyCoveredByEmploy")
        builder.Append("ee, T1.EmployeeDependants_DICover, T1.EmployeeDependants_OICover, T1.EmployeeDep")
        builder.Append("endants_MINumber, T1.EmployeeDependants_Unemployed, T1.EmployeeDependants_Months")
        builder.Append("PerTicketEntitlement, T1.EmployeeDependants_NationalNumber, T1.EmployeeDependant")
        ' The type constructor takes its arguments by position, so the order of this list must
        ' follow the property order of BayanModel.Store.EmployeeDependants. The aliases in the
        ' inner SELECT only have to match the names used here, not their order.
        builder.Append("s_SchoolTypeCode)
    FROM (
        SELECT 
            T.ClusterCode AS Emp")
        ' The inner SELECT gives every conceptual property an alias prefixed with the set name.
        ' This prefix keeps the names used by the outer constructor distinct even when two sets
        ' share a column name such as ClusterCode or Student.
        builder.Append("loyeeDependants_ClusterCode, 
            T.PropertyCode AS EmployeeDependants_")
        builder.Append("PropertyCode, 
            T.EmployeeNumber AS EmployeeDependants_EmployeeNumbe")
        builder.Append("r, 
            T.DependantNumber AS EmployeeDependants_DependantNumber, 
    ")
        builder.Append("        T.DependantTypeCode AS EmployeeDependants_DependantTypeCode, 
         ")
        builder.Append("   T.DependantName AS EmployeeDependants_DependantName, 
            T.Dependan")
        builder.Append("tNameAlternate AS EmployeeDependants_DependantNameAlternate, 
            T.Bir")
        builder.Append("thDate AS EmployeeDependants_BirthDate, 
            T.BirthPlace AS EmployeeDe")
        builder.Append("pendants_BirthPlace, 
            T.InformDate AS EmployeeDependants_InformDate")
        builder.Append(", 
            T.Student AS EmployeeDependants_Student, 
            T.Eligibl")
        builder.Append("eForIncometaxExemption AS EmployeeDependants_EligibleForIncometaxExemption, 
  ")
        builder.Append("          T.MIBeneficiary AS EmployeeDependants_MIBeneficiary, 
            T.M")
        builder.Append("IBenefitDate AS EmployeeDependants_MIBenefitDate, 
            T.FullyCoveredBy")
        builder.Append("Employer AS EmployeeDependants_FullyCoveredByEmployer, 
            T.FullyCove")
        builder.Append("redByEmployee AS EmployeeDependants_FullyCoveredByEmployee, 
            T.DICo")
        builder.Append("ver AS EmployeeDependants_DICover, 
            T.OICover AS EmployeeDependants")
        builder.Append("_OICover, 
            T.MINumber AS EmployeeDependants_MINumber, 
           ")
        builder.Append(" T.Unemployed AS EmployeeDependants_Unemployed, 
            T.MonthsPerTicketE")
        builder.Append("ntitlement AS EmployeeDependants_MonthsPerTicketEntitlement, 
            T.Nat")
        builder.Append("ionalNumber AS EmployeeDependants_NationalNumber, 
            T.SchoolTypeCode")
        ' _from0 is a constant true column that the inner query carries along. The outer
        ' constructor never reads it, so it has no effect on the values built here. Removing it
        ' changes only the projected row shape, not the constructed entity.
        builder.Append(" AS EmployeeDependants_SchoolTypeCode, 
            True AS _from0
        FRO")
        ' Only the conceptual set BayanEntities.EmployeeDependants is read and no filter is
        ' applied, so each entity in that set yields exactly one store row. An empty set yields an
        ' empty view rather than an error.
        builder.Append("M BayanEntities.EmployeeDependants AS T
    ) AS T1")
        ' The key names the store set this view describes. It must match the store container and
        ' set name exactly, or the view cannot be paired with its extent. The value is the joined
        ' text, read once when the function runs.
        Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeDependants", builder.ToString())
    End Function

    ''' <summary>
    ''' Maps each EmployeeLanguages entity to the store type of the same name. Only four columns are
    ''' involved: ClusterCode, PropertyCode, EmployeeNumber and LanguageCode. The pair carries no
    ''' other payload.
    ''' </summary>
    Private Function GetView18() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' This view is a single multi-line literal, so its line breaks and indentation are part of
        ' the string. The break after the "--" comment line is required, as in the longer views,
        ' or everything after the comment would be ignored. Extra spaces inside the literal make
        ' no difference to Entity SQL.
        Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeLanguages", "
    SELECT VALUE -- Constructing EmployeeLanguages
        [BayanModel.Store.EmployeeLanguages](T1.EmployeeLanguages_ClusterCode, T1.EmployeeLanguages_PropertyCode, T1.EmployeeLanguages_EmployeeNumber, T1.EmployeeLanguages_LanguageCode)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeLanguages_ClusterCode, 
            T.PropertyCode AS EmployeeLanguages_PropertyCode, 
            T.EmployeeNumber AS EmployeeLanguages_EmployeeNumber, 
            T.LanguageCode AS EmployeeLanguages_LanguageCode, 
            True AS _from0
        FROM BayanEntities.EmployeeLanguages AS T
    ) AS T1")
    End Function

    ''' <summary>
    ''' Maps each EmployeeOfficialDocumentAttachments entity to its store type. PageNumber and
    ''' DocumentTypeCode sit next to the three leading columns that every view in this class shares.
    ''' The Attachment value is passed through as it is, with no conversion in the query.
    ''' </summary>
    Private Function GetView19() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' The constructor arguments keep the same order as the inner aliases: ClusterCode,
        ' PropertyCode, EmployeeNumber, DocumentTypeCode, PageNumber, Attachment, AttachmentType.
        ' Adding a column means adding it in both lists, in the position the store type declares.
        Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeOfficialDocumentAttachments", "
    SELECT VALUE -- Constructing EmployeeOfficialDocumentAttachments
        [BayanModel.Store.EmployeeOfficialDocumentAttachments](T1.EmployeeOfficialDocumentAttachments_ClusterCode, T1.EmployeeOfficialDocumentAttachments_PropertyCode, T1.EmployeeOfficialDocumentAttachments_EmployeeNumber, T1.EmployeeOfficialDocumentAttachments_DocumentTypeCode, T1.EmployeeOfficialDocumentAttachments_PageNumber, T1.EmployeeOfficialDocumentAttachments_Attachment, T1.EmployeeOfficialDocumentAttachments_AttachmentType)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeOfficialDocumentAttachments_ClusterCode, 
            T.PropertyCode AS EmployeeOfficialDocumentAttachments_PropertyCode, 
            T.EmployeeNumber AS EmployeeOfficialDocumentAttachments_EmployeeNumber, 
            T.DocumentTypeCode AS EmployeeOfficialDocumentAttachments_DocumentTypeCode, 
            T.PageNumber AS EmployeeOfficialDocumentAttachments_PageNumber, 
            T.Attachment AS EmployeeOfficialDocumentAttachments_Attachment, 
            T.AttachmentType AS EmployeeOfficialDocumentAttachments_AttachmentType, 
            True AS _from0
        FROM BayanEntities.EmployeeOfficialDocumentAttachments AS T
    ) AS T1")
    End Function

    ''' <summary>
    ''' Maps each EmployeePrevJobs entity to its store type, one row per entity. StartDate and
    ''' EndDate are copied unchanged, so the query applies no check on whether they form a valid
    ''' range.
    ''' </summary>
    Private Function GetView20() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' The document columns PrevJobDocument and PrevJobDocumentType come last in both the
        ' constructor list and the inner SELECT. As in the other views, it is the constructor's
        ' positional order that must agree with the store type.
        Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeePrevJobs", "
    SELECT VALUE -- Constructing EmployeePrevJobs
        [BayanModel.Store.EmployeePrevJobs](T1.EmployeePrevJobs_ClusterCode, T1.EmployeePrevJobs_PropertyCode, T1.EmployeePrevJobs_EmployeeNumber, T1.EmployeePrevJobs_StartDate, T1.EmployeePrevJobs_EndDate, T1.EmployeePrevJobs_Employer, T1.EmployeePrevJobs_Occupation, T1.EmployeePrevJobs_TerminationReason, T1.EmployeePrevJobs_PrevJobDocument, T1.EmployeePrevJobs_PrevJobDocumentType)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeePrevJobs_ClusterCode, 
            T.PropertyCode AS EmployeePrevJobs_PropertyCode, 
            T.EmployeeNumber AS EmployeePrevJobs_EmployeeNumber, 
            T.StartDate AS EmployeePrevJobs_StartDate, 
            T.EndDate AS EmployeePrevJobs_EndDate, 
            T.Employer AS EmployeePrevJobs_Employer, 
            T.Occupation AS EmployeePrevJobs_Occupation, 
            T.TerminationReason AS EmployeePrevJobs_TerminationReason, 
            T.PrevJobDocument AS EmployeePrevJobs_PrevJobDocument, 
            T.PrevJobDocumentType AS EmployeePrevJobs_PrevJobDocumentType, 
            True AS _from0
        FROM BayanEntities.EmployeePrevJobs AS T
    ) AS T1")
    End Function

    ''' <summary>
    ''' Builds the largest view in the class, for the Employees store set. Every property of a
    ''' BayanEntities.Employees entity is copied through under an Employees_ alias into the
    ''' BayanModel.Store.Employees constructor. There are no joins or conditions, so the row count
    ''' always equals the entity count.
    ''' </summary>
    Private Function GetView21() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' As in GetView17, the capacity is only a first allocation. The builder grows if the
        ' joined text needs more room, so adding columns needs no change here.
        Dim builder As New System.Text.StringBuilder(13898)
        ' The newline after "-- Constructing Employees" ends the Entity SQL comment. Without it,
        ' the constructor call that starts on the next text line would become part of the comment.
        builder.Append("
    SELECT VALUE -- Constructing Employees
        [BayanModel.Store.Employee")
        ' The constructor argument list runs from here to the piece that closes it with
        ' "T1.Employees_BOTCodeValue)". Its order must follow the property order of
        ' BayanModel.Store.Employees. Inserting a column in the wrong place does not fail by name;
        ' it silently shifts later values into the wrong properties, or fails when the types do
        ' not match.
        builder.Append("s](T1.Employees_ClusterCode, T1.Employees_PropertyCode, T1.Employees_EmployeeNum")
        builder.Append("ber, T1.Employees_EmployeeName1, T1.Employees_EmployeeName2, T1.Employees_Employ")
        builder.Append("eeName3, T1.Employees_EmployeeName4, T1.Employees_EmployeeFullName, T1.Employees")
        builder.Append("_EmployeeShortName, T1.Employees_EmployeeStandardName, T1.Employees_EmployeeName")
        builder.Append("1Alternate, T1.Employees_EmployeeName2Alternate, T1.Employees_EmployeeName3Alter")
        builder.Append("nate, T1.Employees_EmployeeName4Alternate, T1.Employees_EmployeeFullNameAlternat")
        builder.Append("e, T1.Employees_EmployeeShortNameAlternate, T1.Employees_EmployeeStandardNameAlt")
        builder.Append("ernate, T1.Employees_EmployeeTypeCode, T1.Employees_EmployeeStateCode, T1.Employ")
        builder.Append("ees_Archived, T1.Employees_OccupationCode, T1.Employees_DefaultShiftCode, T1.Emp")
        builder.Append("loyees_StartDate, T1.Employees_CorporateStartDate, T1.Employees_GenderCode, T1.E")
        builder.Append("mployees_MaritalStateCode, T1.Employees_NationalityCode, T1.Employees_ReligionCo")
        builder.Append("de, T1.Employees_GradeCode, T1.Employees_BloodTypeCode, T1.Employees_HealthState")
        builder.Append("Code, T1.Employees_HirePointCode, T1.Employees_HireSourceCode, T1.Employees_Salu")
        builder.Append("tationCode, T1.Employees_FixedSCAmount, T1.Employees_SCAmount, T1.Employees_SCPo")
        builder.Append("ints, T1.Employees_CurrencyCode, T1.Employees_StartBasicSalary, T1.Employees_Cur")
        builder.Append("rentBasicSalary, T1.Employees_MIMember, T1.Employees_MIClassCode, T1.Employees_M")
        builder.Append("IEmployeeShare, T1.Employees_MIEmployerShare, T1.Employees_MINumber, T1.Employee")
        builder.Append("s_LifeInsurance, T1.Employees_LIPolicyNumber, T1.Employees_TicketEntitlement, T1")
        builder.Append(".Employees_SSMember, T1.Employees_SSNumber, T1.Employees_SSEnrollmentDate, T1.Em")
        builder.Append("ployees_SSSalary, T1.Employees_SSReturn, T1.Employees_SSEmployeeShare, T1.Employ")
        builder.Append("ees_SSEmployerShare, T1.Employees_IncomeTaxNumber, T1.Employees_DeductIncomeTax,")
        builder.Append(" T1.Employees_ReturnIncomeTax, T1.Employees_BirthDate, T1.Employees_BirthPlace, ")
        builder.Append("T1.Employees_City, T1.Employees_Address, T1.Employees_AddressAlternate, T1.Emplo")
        builder.Append("yees_POBox, T1.Employees_PostalCode, T1.Employees_HomePhone, T1.Employees_Mobile")
        builder.Append("Number, T1.Employees_Email, T1.Employees_NationalNumber, T1.Employees_LockerNumb")
        builder.Append("er, T1.Employees_LockerCombination, T1.Employees_MedicalCheckupRequired, T1.Empl")
        builder.Append("oyees_CompanyMobile, T1.Employees_CompanyMobileNumber, T1.Employees_MotherName, ")
        builder.Append("T1.Employees_OriginTown, T1.Employees_GuestContact, T1.Employees_Foreigner, T1.E")
        builder.Append("mployees_EligibleForBonus, T1.Employees_AttendanceRecord, T1.Employees_TKNumber,")
        builder.Append(" T1.Employees_TKNumber2, T1.Employees_TKShortCode, T1.Employees_EmployeePhoto, T")
        ' Password-related, login and evaluation columns are copied through exactly like the
        ' others. This view only moves values between the conceptual and store shapes and does not
        ' transform or filter any of them.
        builder.Append("1.Employees_LoginPassword, T1.Employees_Evaluated, T1.Employees_EvaluationDate, ")
        builder.Append("T1.Employees_EvaluatedBy, T1.Employees_EvaluationNotes, T1.Employees_DICover, T1")
        builder.Append(".Employees_OICover, T1.Employees_OffDay1, T1.Employees_OffDay2, T1.Employees_Fix")
        builder.Append("edIncomeTax, T1.Employees_FixedIncomeTaxAmount, T1.Employees_EligibleForIndemnit")
        builder.Append("y, T1.Employees_Student, T1.Employees_OffDaysPerMonth, T1.Employees_ContractCode")
        builder.Append(", T1.Employees_ContractStartDate, T1.Employees_ContractEndDate, T1.Employees_Con")
        builder.Append("tractReference, T1.Employees_ContractComments, T1.Employees_LifeInsuranceCoverag")
        builder.Append("eAmount, T1.Employees_DailyMealsLimit, T1.Employees_Remarks, T1.Employees_Termin")
        builder.Append("ationDate, T1.Employees_ExcludeFromAttendanceSheet, T1.Employees_TicketClassCode")
        builder.Append(", T1.Employees_TicketSectorCode, T1.Employees_MonthsPerTicketEntitlement, T1.Emp")
        builder.Append("loyees_CommonCode, T1.Employees_MOLNumber, T1.Employees_EmergencyContact, T1.Emp")
        builder.Append("loyees_Signature, T1.Employees_BusinessEmail, T1.Employees_SponserCode, T1.Emplo")
        builder.Append("yees_WorkPermitCode, T1.Employees_IndemnityStartDate, T1.Employees_HRRemarks, T1")
        builder.Append(".Employees_IndemnityPreviousUnpaidDays, T1.Employees_InterfaceCode, T1.Employees")
        builder.Append("_OnVacation, T1.Employees_PreviousIndemnityNotPaid, T1.Employees_CorporateStartD")
        builder.Append("ateAffectsIndemnitySlicesOnly, T1.Employees_GroupID, T1.Employees_UnitID, T1.Emp")
        builder.Append("loyees_PayrollUnitPropertyCode, T1.Employees_PayrollUnitID, T1.Employees_LevelSt")
        builder.Append("artDate, T1.Employees_ContractMaritalStateCode, T1.Employees_WFForwardToProperty")
        builder.Append("Code, T1.Employees_WFForwardToEmployeeNumber, T1.Employees_WFForwardStartDate, T")
        builder.Append("1.Employees_WFForwardEndDate, T1.Employees_EligibleForOvertime, T1.Employees_Ove")
        builder.Append("rtimeCompensationMethodID, T1.Employees_WFDashboardSettings, T1.Employees_Employ")
        builder.Append("eeMenuRights, T1.Employees_EmployeeFlags, T1.Employees_DefaultLanguageCode, T1.E")
        builder.Append("mployees_PasswordBlocked, T1.Employees_PasswordNeverExpires, T1.Employees_Passwo")
        builder.Append("rdExpired, T1.Employees_PasswordRetriesCount, T1.Employees_LastFailedLogin, T1.E")
        builder.Append("mployees_LastLoginDate, T1.Employees_IsAuthorizedEmployee, T1.Employees_SQLLogin")
        ' This piece closes the constructor list and begins the FROM clause, but "FROM " and the
        ' opening parenthesis fall into separate Append calls. Keep both when editing the boundary
        ' between the outer and inner queries.
        builder.Append("Name, T1.Employees_PasswordLastChangeDate, T1.Employees_BOTCodeValue)
    FROM ")
        ' The inner SELECT repeats each property as T.Name AS Employees_Name. Every alias used by
        ' the constructor above must appear exactly once here, or the outer query refers to a name
        ' that does not exist.
        builder.Append("(
        SELECT 
            T.ClusterCode AS Employees_ClusterCode, 
      ")
        builder.Append("      T.PropertyCode AS Employees_PropertyCode, 
            T.EmployeeNumber A")
        builder.Append("S Employees_EmployeeNumber, 
            T.EmployeeName1 AS Employees_EmployeeN")
        builder.Append("ame1, 
            T.EmployeeName2 AS Employees_EmployeeName2, 
            T.")
        builder.Append("EmployeeName3 AS Employees_EmployeeName3, 
            T.EmployeeName4 AS Emplo")
        builder.Append("yees_EmployeeName4, 
            T.EmployeeFullName AS Employees_EmployeeFullNa")
        builder.Append("me, 
            T.EmployeeShortName AS Employees_EmployeeShortName, 
        ")
        builder.Append("    T.EmployeeStandardName AS Employees_EmployeeStandardName, 
            T.Em")
        builder.Append("ployeeName1Alternate AS Employees_EmployeeName1Alternate, 
            T.Employ")
        builder.Append("eeName2Alternate AS Employees_EmployeeName2Alternate, 
            T.EmployeeNa")
        builder.Append("me3Alternate AS Employees_EmployeeName3Alternate, 
            T.EmployeeName4A")
        builder.Append("lternate AS Employees_EmployeeName4Alternate, 
            T.EmployeeFullNameAl")
        builder.Append("ternate AS Employees_EmployeeFullNameAlternate, 
            T.EmployeeShortNam")
        builder.Append("eAlternate AS Employees_EmployeeShortNameAlternate, 
            T.EmployeeStan")
        builder.Append("dardNameAlternate AS Employees_EmployeeStandardNameAlternate, 
            T.Em")
        builder.Append("ployeeTypeCode AS Employees_EmployeeTypeCode, 
            T.EmployeeStateCode ")
        builder.Append("AS Employees_EmployeeStateCode, 
            T.Archived AS Employees_Archived, ")
        builder.Append("
            T.OccupationCode AS Employees_OccupationCode, 
            T.Defa")
        builder.Append("ultShiftCode AS Employees_DefaultShiftCode, 
            T.StartDate AS Employe")
        builder.Append("es_StartDate, 
            T.CorporateStartDate AS Employees_CorporateStartDate")
        builder.Append(", 
            T.GenderCode AS Employees_GenderCode, 
            T.MaritalSta")
        builder.Append("teCode AS Employees_MaritalStateCode, 
            T.NationalityCode AS Employe")
        builder.Append("es_NationalityCode, 
            T.ReligionCode AS Employees_ReligionCode, 
  ")
        builder.Append("          T.GradeCode AS Employees_GradeCode, 
            T.BloodTypeCode AS E")
        builder.Append("mployees_BloodTypeCode, 
            T.HealthStateCode AS Employees_HealthState")
        builder.Append("Code, 
            T.HirePointCode AS Employees_HirePointCode, 
            T.")
        builder.Append("HireSourceCode AS Employees_HireSourceCode, 
            T.SalutationCode AS Em")
        builder.Append("ployees_SalutationCode, 
            T.FixedSCAmount AS Employees_FixedSCAmount")
        builder.Append(", 
            T.SCAmount AS Employees_SCAmount, 
            T.SCPoints AS Em")
        builder.Append("ployees_SCPoints, 
            T.CurrencyCode AS Employees_CurrencyCode, 
    ")
        builder.Append("        T.StartBasicSalary AS Employees_StartBasicSalary, 
            T.Curren")
        builder.Append("tBasicSalary AS Employees_CurrentBasicSalary, 
            T.MIMember AS Employ")
        builder.Append("ees_MIMember, 
            T.MIClassCode AS Employees_MIClassCode, 
          ")
        builder.Append("  T.MIEmployeeShare AS Employees_MIEmployeeShare, 
            T.MIEmployerShar")
        builder.Append("e AS Employees_MIEmployerShare, 
            T.MINumber AS Employees_MINumber, ")
        builder.Append("
            T.LifeInsurance AS Employees_LifeInsurance, 
            T.LIPoli")
        builder.Append("cyNumber AS Employees_LIPolicyNumber, 
            T.TicketEntitlement AS Emplo")
        builder.Append("yees_TicketEntitlement, 
            T.SSMember AS Employees_SSMember, 
      ")
        builder.Append("      T.SSNumber AS Employees_SSNumber, 
            T.SSEnrollmentDate AS Empl")
        builder.Append("oyees_SSEnrollmentDate, 
            T.SSSalary AS Employees_SSSalary, 
      ")
        builder.Append("      T.SSReturn AS Employees_SSReturn, 
            T.SSEmployeeShare AS Emplo")
        builder.Append("yees_SSEmployeeShare, 
            T.SSEmployerShare AS Employees_SSEmployerSha")
        builder.Append("re, 
            T.IncomeTaxNumber AS Employees_IncomeTaxNumber, 
            ")
        builder.Append("T.DeductIncomeTax AS Employees_DeductIncomeTax, 
            T.ReturnIncomeTax ")
        builder.Append("AS Employees_ReturnIncomeTax, 
            T.BirthDate AS Employees_BirthDate, ")
        builder.Append("
            T.BirthPlace AS Employees_BirthPlace, 
            T.City AS Empl")
        builder.Append("oyees_City, 
            T.Address AS Employees_Address, 
            T.Addres")
        builder.Append("sAlternate AS Employees_AddressAlternate, 
            T.POBox AS Employees_POB")
        builder.Append("ox, 
            T.PostalCode AS Employees_PostalCode, 
            T.HomePhon")
        builder.Append("e AS Employees_HomePhone, 
            T.MobileNumber AS Employees_MobileNumber")
        builder.Append(", 
            T.Email AS Employees_Email, 
            T.NationalNumber AS Em")
        builder.Append("ployees_NationalNumber, 
            T.LockerNumber AS Employees_LockerNumber, ")
        builder.Append("
            T.LockerCombination AS Employees_LockerCombination, 
            ")
        builder.Append("T.MedicalCheckupRequired AS Employees_MedicalCheckupRequired, 
            T.Co")
        builder.Append("mpanyMobile AS Employees_CompanyMobile, 
            T.CompanyMobileNumber AS E")
        builder.Append("mployees_CompanyMobileNumber, 
            T.MotherName AS Employees_MotherName")
        builder.Append(", 
            T.OriginTown AS Employees_OriginTown, 
            T.GuestConta")
        builder.Append("ct AS Employees_GuestContact, 
            T.Foreigner AS Employees_Foreigner, ")
        builder.Append("
            T.EligibleForBonus AS Employees_EligibleForBonus, 
            T.")
        builder.Append("AttendanceRecord AS Employees_AttendanceRecord, 
            T.TKNumber AS Empl")
        builder.Append("oyees_TKNumber, 
            T.TKNumber2 AS Employees_TKNumber2, 
            ")
        builder.Append("T.TKShortCode AS Employees_TKShortCode, 
            T.EmployeePhoto AS Employe")
        builder.Append("es_EmployeePhoto, 
            T.LoginPassword AS Employees_LoginPassword, 
  ")
        builder.Append("          T.Evaluated AS Employees_Evaluated, 
            T.EvaluationDate AS ")
        builder.Append("Employees_EvaluationDate, 
            T.EvaluatedBy AS Employees_EvaluatedBy, ")
        builder.Append("
            T.EvaluationNotes AS Employees_EvaluationNotes, 
            T.DI")
        builder.Append("Cover AS Employees_DICover, 
            T.OICover AS Employees_OICover, 
    ")
        builder.Append("        T.OffDay1 AS Employees_OffDay1, 
            T.OffDay2 AS Employees_Off")
        builder.Append("Day2, 
            T.FixedIncomeTax AS Employees_FixedIncomeTax, 
            ")
        builder.Append("T.FixedIncomeTaxAmount AS Employees_FixedIncomeTaxAmount, 
            T.Eligib")
        builder.Append("leForIndemnity AS Employees_EligibleForIndemnity, 
            T.Student AS Emp")
        builder.Append("loyees_Student, 
            T.OffDaysPerMonth AS Employees_OffDaysPerMonth, 
")
        builder.Append("            T.ContractCode AS Employees_ContractCode, 
            T.ContractSt")
        builder.Append("artDate AS Employees_ContractStartDate, 
            T.ContractEndDate AS Emplo")
        builder.Append("yees_ContractEndDate, 
            T.ContractReference AS Employees_ContractRef")
        builder.Append("erence, 
            T.ContractComments AS Employees_ContractComments, 
      ")
        builder.Append("      T.LifeInsuranceCoverageAmount AS Employees_LifeInsuranceCoverageAmount, 
")
        builder.Append("            T.DailyMealsLimit AS Employees_DailyMealsLimit, 
            T.Rema")
        builder.Append("rks AS Employees_Remarks, 
            T.TerminationDate AS Employees_Terminati")
        builder.Append("onDate, 
            T.ExcludeFromAttendanceSheet AS Employees_ExcludeFromAtten")
        builder.Append("danceSheet, 
            T.TicketClassCode AS Employees_TicketClassCode, 
    ")
        builder.Append("        T.TicketSectorCode AS Employees_TicketSectorCode, 
            T.Months")
        builder.Append("PerTicketEntitlement AS Employees_MonthsPerTicketEntitlement, 
            T.Co")
        builder.Append("mmonCode AS Employees_CommonCode, 
            T.MOLNumber AS Employees_MOLNumb")
        builder.Append("er, 
            T.EmergencyContact AS Employees_EmergencyContact, 
          ")
        builder.Append("  T.Signature AS Employees_Signature, 
            T.BusinessEmail AS Employees")
        builder.Append("_BusinessEmail, 
            T.SponserCode AS Employees_SponserCode, 
        ")
        builder.Append("    T.WorkPermitCode AS Employees_WorkPermitCode, 
            T.IndemnityStart")
        builder.Append("Date AS Employees_IndemnityStartDate, 
            T.HRRemarks AS Employees_HRR")
        builder.Append("emarks, 
            T.IndemnityPreviousUnpaidDays AS Employees_IndemnityPrevio")
        builder.Append("usUnpaidDays, 
            T.InterfaceCode AS Employees_InterfaceCode, 
      ")
        builder.Append("      T.OnVacation AS Employees_OnVacation, 
            T.PreviousIndemnityNot")
        builder.Append("Paid AS Employees_PreviousIndemnityNotPaid, 
            T.CorporateStartDateAf")
        ' Another identifier split across two pieces:
        ' "Employees_CorporateStartDateAffectsIndemnitySlicesOn" here joins with "ly" at the start
        ' of the next Append. Together they form the full alias used in the constructor list.
        builder.Append("fectsIndemnitySlicesOnly AS Employees_CorporateStartDateAffectsIndemnitySlicesOn")
        builder.Append("ly, 
            T.GroupID AS Employees_GroupID, 
            T.UnitID AS Empl")
        builder.Append("oyees_UnitID, 
            T.PayrollUnitPropertyCode AS Employees_PayrollUnitPr")
        builder.Append("opertyCode, 
            T.PayrollUnitID AS Employees_PayrollUnitID, 
        ")
        builder.Append("    T.LevelStartDate AS Employees_LevelStartDate, 
            T.ContractMarita")
        builder.Append("lStateCode AS Employees_ContractMaritalStateCode, 
            T.WFForwardToPro")
        builder.Append("pertyCode AS Employees_WFForwardToPropertyCode, 
            T.WFForwardToEmplo")
        builder.Append("yeeNumber AS Employees_WFForwardToEmployeeNumber, 
            T.WFForwardStart")
        builder.Append("Date AS Employees_WFForwardStartDate, 
            T.WFForwardEndDate AS Employ")
        builder.Append("ees_WFForwardEndDate, 
            T.EligibleForOvertime AS Employees_EligibleF")
        builder.Append("orOvertime, 
            T.OvertimeCompensationMethodID AS Employees_OvertimeCo")
        builder.Append("mpensationMethodID, 
            T.WFDashboardSettings AS Employees_WFDashboard")
        builder.Append("Settings, 
            T.EmployeeMenuRights AS Employees_EmployeeMenuRights, 
")
        builder.Append("            T.EmployeeFlags AS Employees_EmployeeFlags, 
            T.DefaultL")
        builder.Append("anguageCode AS Employees_DefaultLanguageCode, 
            T.PasswordBlocked AS")
        builder.Append(" Employees_PasswordBlocked, 
            T.PasswordNeverExpires AS Employees_Pa")
        builder.Append("sswordNeverExpires, 
            T.PasswordExpired AS Employees_PasswordExpired")
        builder.Append(", 
            T.PasswordRetriesCount AS Employees_PasswordRetriesCount, 
    ")
        builder.Append("        T.LastFailedLogin AS Employees_LastFailedLogin, 
            T.LastLogi")
        builder.Append("nDate AS Employees_LastLoginDate, 
            T.IsAuthorizedEmployee AS Employ")
        builder.Append("ees_IsAuthorizedEmployee, 
            T.SQLLoginName AS Employees_SQLLoginName")
        builder.Append(", 
            T.PasswordLastChangeDate AS Employees_PasswordLastChangeDate, 
")
        ' BOTCodeValue is the last real column, followed by the constant _from0 marker. The
        ' constructor list ends at BOTCodeValue, so the marker is not passed to the store type.
        builder.Append("            T.BOTCodeValue AS Employees_BOTCodeValue, 
            True AS _fro")
        ' The source is the whole BayanEntities.Employees set, aliased T and wrapped as T1 for the
        ' outer constructor. That wrapping is why every constructor argument is written as
        ' T1.Employees_Something.
        builder.Append("m0
        FROM BayanEntities.Employees AS T
    ) AS T1")
        ' Returns the Employees store set name with the joined query text. The key follows the
        ' same BayanModelStoreContainer prefix as the other views, so all pairs in this class
        ' describe sets of one store container.
        Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Employees", builder.ToString())
    End Function
End Class
End Namespace
