Imports Raldano.Bayan.Entities

Partial Public Class BayanEntities
    Inherits System.Data.Entity.DbContext

    ''' <summary>
    ''' The DbContext base fills in each public DbSet property that has a setter when an instance is
    ''' built, so these properties need no body or backing field. Removing a setter leaves that
    ''' property Nothing unless it is assigned elsewhere. A query on any of these sets runs against
    ''' the database only when it is enumerated. Find checks the entities this instance already
    ''' tracks before querying. An instance tracks every entity it loads, so one long-lived instance
    ''' keeps growing. Changes reach the database only through SaveChanges. A single instance must
    ''' not be used from more than one thread at a time, so use one instance per unit of work and
    ''' dispose it afterwards.
    ''' </summary>
    Public Property TRCostItems() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRCostItem)
    ''' <summary>
    ''' Each set here gives its entity type fully qualified even though the namespace is imported,
    ''' so a same-named class from another imported namespace cannot change which type the set holds
    ''' or make the name ambiguous.
    ''' </summary>
    Public Property TRCourseBudgets() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRCourseBudget)
    Public Property TRCourseStates() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRCourseState)
    Public Property TRCourseUnits() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRCourseUnit)
    ''' <summary>
    ''' TREmployeeTrainingNeeds, TROccupationTrainingNeeds, TRPropertyTrainingNeeds and
    ''' TRUnitTrainingNeeds hold four distinct entity types. A query on one never returns rows of
    ''' another, so combining them needs separate queries or an explicit join written in one LINQ
    ''' query against this same instance.
    ''' </summary>
    Public Property TREmployeeTrainingNeeds() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TREmployeeTrainingNeed)
    Public Property TRInstitutes() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRInstitute)
    Public Property TROccupationTrainingNeeds() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TROccupationTrainingNeed)
    Public Property TROverallEvaluations() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TROverallEvaluation)
    Public Property TRPropertyTrainingNeeds() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRPropertyTrainingNeed)
    ''' <summary>
    ''' Remove on a set only marks the entity Deleted, and the delete is sent on the next save. In
    ''' Entity Framework 6, Remove throws InvalidOperationException for an entity that this instance
    ''' does not track, so attach it first.
    ''' </summary>
    Public Property TRTutors() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRTutor)
    Public Property TRUnitTrainingNeeds() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRUnitTrainingNeed)
    Public Property UnitOccupations() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.UnitOccupation)
    ''' <summary>
    ''' Local on this or any set reads only entities this instance already tracks, including rows
    ''' added but not yet saved, and sends no query. Rows that exist only in the database do not
    ''' appear there.
    ''' </summary>
    Public Property VacationEntitlements() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.VacationEntitlement)
    Public Property VacationRules() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.VacationRule)
    Public Property VacationTypes() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.VacationType)
    Public Property WarningReasons() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WarningReason)
    Public Property WarningTypes() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WarningType)
    ''' <summary>
    ''' A query on WFRequests yields only WFRequest objects. Rows of the other WF sets come from
    ''' their own sets, or through Include where the entity exposes matching navigation properties.
    ''' </summary>
    Public Property WFRequests() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WFRequest)
    Public Property WFRequestSignatureCandidates() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WFRequestSignatureCandidate)
    Public Property WFRequestSignatures() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WFRequestSignature)
    Public Property WFRequestTypeRules() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WFRequestTypeRule)
    Public Property WFRequestTypes() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WFRequestType)
    Public Property WorkPermits() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WorkPermit)
    ''' <summary>
    ''' AsNoTracking on a set returns entities this instance does not track. That avoids growing the
    ''' change tracker for read-only lookups such as masks, codes, languages and religions, but
    ''' edits to those objects are never saved.
    ''' </summary>
    Public Property InputMasks() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.InputMask)
    Public Property CountryInterfaceCodes() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.CountryInterfaceCode)
    Public Property WFRequestAttachments() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WFRequestAttachment)
    Public Property Languages() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.Language)
    Public Property Religions() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.Religion)
    Public Property WFRequestCurrentSignees() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WFRequestCurrentSignee)
    Public Property IndemnityRules() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.IndemnityRule)
    Public Property Clusters() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.Cluster)
    ''' <summary>
    ''' Budgets and TRCourseBudgets hold different entity types. A row added to one never shows up
    ''' in a query on the other.
    ''' </summary>
    Public Property Budgets() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.Budget)
    Public Property TRSubjects() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRSubject)
    ''' <summary>
    ''' The set name and the entity type name differ here: TRCourses holds TRCours objects. Code
    ''' that creates or attaches rows for this set must use TRCours.
    ''' </summary>
    Public Property TRCourses() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRCours)
    Public Property TRUnitTargets() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRUnitTarget)
    Public Property WFRequestTypeRuleSignatures() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WFRequestTypeRuleSignature)
    ''' <summary>
    ''' TRCourseCalendarCostDetails and TRCourseCostDetails are separate sets of separate types.
    ''' Looking in one for rows stored in the other finds nothing.
    ''' </summary>
    Public Property TRCourseCalendars() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRCourseCalendar)
    ''' <summary>
    ''' Like TRCourses, this set holds TREmployeeCours objects rather than a type spelled like the
    ''' set name.
    ''' </summary>
    Public Property TREmployeeCourses() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TREmployeeCours)
    Public Property TRCourseCalendarCostDetails() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRCourseCalendarCostDetail)
    Public Property TRCourseCostDetails() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TRCourseCostDetail)
    Public Property SystemLexicons() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.SystemLexicon)
    ''' <summary>
    ''' GradeLevels, OccupationGrades and SystemCollectionGrades are three unrelated sets as far as
    ''' these declarations show. Which one a query needs depends on the entity type, not on the
    ''' shared word in the names.
    ''' </summary>
    Public Property GradeLevels() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.GradeLevel)
    ''' <summary>
    ''' Property is a Visual Basic keyword. The entity type is written fully qualified here, so no
    ''' brackets are needed. Any reference to it without the namespace must be written as
    ''' [Property].
    ''' </summary>
    Public Property Properties() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.Property)
    ''' <summary>
    ''' WFRequesterRules, WFRequestTypeRules and WFRequestTypeRuleSignatures differ by only a few
    ''' letters but hold different types. Check the generic argument before using one of them in a
    ''' query.
    ''' </summary>
    Public Property WFRequesterRules() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WFRequesterRule)
    ''' <summary>
    ''' The names use the spelling Dependant, as do MIClassDependants. A text search for the other
    ''' spelling will not find these sets or their types.
    ''' </summary>
    Public Property EmployeeDependantOfficialDocuments() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeeDependantOfficialDocument)
    Public Property EmployeeOfficialDocuments() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeeOfficialDocument)
    Public Property OccupationGrades() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.OccupationGrade)
    ''' <summary>
    ''' Changes to EmployeeMovements and to any of the EmployeeMovement sets are written together
    ''' when this instance saves. Entity Framework 6 wraps one SaveChanges call in a single
    ''' transaction, so a failure writes none of them.
    ''' </summary>
    Public Property EmployeeMovementAllowances() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeeMovementAllowance)
    Public Property EmployeeMovementBonusEligibilities() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeeMovementBonusEligibility)
    Public Property EmployeeMovementContractMaritalStates() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeeMovementContractMaritalState)
    Public Property EmployeeMovementDependantTicketEntitlements() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeeMovementDependantTicketEntitlement)
    ''' <summary>
    ''' This set holds EmployeeMovementIncreas objects. New rows added through it must be of that
    ''' type.
    ''' </summary>
    Public Property EmployeeMovementIncreases() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeeMovementIncreas)
    Public Property EmployeeMovementOvertimeEligibilities() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeeMovementOvertimeEligibility)
    Public Property EmployeeMovements() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeeMovement)
    Public Property EmployeeMovementServiceCharges() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeeMovementServiceCharge)
    Public Property EmployeeMovementTicketEntitlements() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeeMovementTicketEntitlement)
    Public Property MovementReasons() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.MovementReason)
    ''' <summary>
    ''' PayrollMonths, TKRecords, TKDailySheets, MonthlyLatencies and TKPostings are independent
    ''' sets. Reading them in one request through the same instance keeps each entity key mapped to
    ''' one tracked object.
    ''' </summary>
    Public Property PayrollMonths() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.PayrollMonth)
    Public Property TKRecords() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TKRecord)
    Public Property TKDailySheets() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TKDailySheet)
    Public Property MonthlyLatencies() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.MonthlyLatency)
    Public Property TKPostings() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TKPosting)
    ''' <summary>
    ''' Each SystemCollection set holds its own type, kept apart from SystemCollections itself.
    ''' Removing a SystemCollections row through this set does not remove matching rows from these
    ''' sets.
    ''' </summary>
    Public Property SystemCollectionAdminUnits() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.SystemCollectionAdminUnit)
    Public Property SystemCollectionOccupations() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.SystemCollectionOccupation)
    Public Property SystemCollectionRoles() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.SystemCollectionRole)
    Public Property SystemCollectionWFRequestActors() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.SystemCollectionWFRequestActor)
    Public Property WFRequestEvents() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WFRequestEvent)
    Public Property SystemCollections() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.SystemCollection)
    ''' <summary>
    ''' Despite the Arrays suffix, each of these is an entity set, not an array, and cannot be
    ''' indexed by position. Fetch rows with LINQ or with Find by primary key.
    ''' </summary>
    Public Property AdminUnitsArrays() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.AdminUnitsArray)
    Public Property EmployeesArrays() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeesArray)
    Public Property EmployeeTypesArrays() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeeTypesArray)
    Public Property VacationTypesArrays() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.VacationTypesArray)
    ''' <summary>
    ''' DiscrepancyRules and ExtraHoursRules are plain rule sets. Any ordering or precedence among
    ''' their rows must come from the query, because a set returns rows in no guaranteed order
    ''' unless OrderBy is applied.
    ''' </summary>
    Public Property DiscrepancyRules() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.DiscrepancyRule)
    Public Property ExtraHoursRules() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.ExtraHoursRule)
    Public Property Domains() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.Domain)
    Public Property SystemCollectionEmployeeTypes() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.SystemCollectionEmployeeType)
    Public Property SystemCollectionGrades() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.SystemCollectionGrade)
    Public Property AdminUnitLevels() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.AdminUnitLevel)
    ''' <summary>
    ''' Nothing in these setup declarations limits a set to one row. Reading a setup with First
    ''' throws on an empty table, while FirstOrDefault returns Nothing that callers must check.
    ''' </summary>
    Public Property AttendanceSetups() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.AttendanceSetup)
    Public Property BonusSalarySetups() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.BonusSalarySetup)
    Public Property ClusterPreferences() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.ClusterPreference)
    Public Property HRSetups() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.HRSetup)
    Public Property IndemnitySetups() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.IndemnitySetup)
    Public Property MainSetups() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.MainSetup)
    Public Property MealSetups() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.MealSetup)
    Public Property MedicalInsuranceSetups() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.MedicalInsuranceSetup)
    Public Property OvertimeSetups() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.OvertimeSetup)
    Public Property PasswordPolicySetups() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.PasswordPolicySetup)
    ''' <summary>
    ''' PropertyPreferences and PropertyWeekendDays hold types whose names only start with Property.
    ''' They are not keywords and need no brackets, unlike the type held by Properties.
    ''' </summary>
    Public Property PropertyPreferences() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.PropertyPreference)
    Public Property ReportSetups() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.ReportSetup)
    Public Property ServiceChargeSetups() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.ServiceChargeSetup)
    Public Property TicketSetups() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.TicketSetup)
    Public Property WFSetups() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.WFSetup)
    Public Property PropertyWeekendDays() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.PropertyWeekendDay)
    ''' <summary>
    ''' MIClasses holds MIClass objects, and MIClassAges, MIClassDependants and MIClassExceptions
    ''' each hold their own type. Queries on these four sets stay separate unless joined explicitly.
    ''' </summary>
    Public Property MIClassAges() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.MIClassAge)
    Public Property MIClassDependants() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.MIClassDependant)
    Public Property MIClasses() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.MIClass)
    Public Property MIClassExceptions() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.MIClassException)
    ''' <summary>
    ''' SCPointRules holds SCPointRule objects, and the set is independent of ServiceChargeSetups
    ''' and EmployeeMovementServiceCharges as far as these declarations show.
    ''' </summary>
    Public Property SCPointRules() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.SCPointRule)
    ''' <summary>
    ''' EmployeeTicketBalances, TicketSetups and EmployeeMovementTicketEntitlements hold three
    ''' different types. A balance row added here is not reflected in the other two unless code
    ''' writes those rows as well.
    ''' </summary>
    Public Property EmployeeTicketBalances() As System.Data.Entity.DbSet(Of Raldano.Bayan.Entities.EmployeeTicketBalance)

End Class
