Imports System.Data.Entity

Partial Public Class BayanEntities
    Inherits DbContext

    ''' <summary>
    ''' BayanEntities is the Entity Framework 6 context for the whole schema. Every table the
    ''' rest of the system reads or writes is reached through one of the DbSet properties below.
    ''' An instance tracks every entity it loads or adds, so it is meant to serve one operation
    ''' and then be disposed. DbContext is not thread-safe, so one instance must never be used
    ''' from several threads at once.
    ''' </summary>
    Public Overridable Property AdminUnits As DbSet(Of Raldano.Bayan.Entities.AdminUnit)

    ''' <summary>
    ''' DbContext assigns a set to each DbSet auto-property that has a public setter when the
    ''' context is constructed, so AgeGroups and the properties after it can be queried without any
    ''' assignment. If one of them is later set to Nothing, calls made through that property throw
    ''' NullReferenceException.
    ''' </summary>
    Public Overridable Property AgeGroups As DbSet(Of Raldano.Bayan.Entities.AgeGroup)

    ''' <summary>
    ''' The property is Overridable, so a derived context or a mocking library can return a
    ''' substitute set in tests. A substitute backed by an in-memory list runs LINQ to Objects, so
    ''' string case, null comparisons and Include can behave differently from the SQL the real set
    ''' produces.
    ''' </summary>
    Public Overridable Property Allowances As DbSet(Of Raldano.Bayan.Entities.Allowance)

    Public Overridable Property AllowanceVacationTypes As DbSet(Of Raldano.Bayan.Entities.AllowanceVacationType)

    ''' <summary>
    ''' Adding an entity to BOAccounts only marks it Added in this context, and no row is written
    ''' until SaveChanges runs. If the context is disposed first, the pending insert is dropped
    ''' without any error.
    ''' </summary>
    Public Overridable Property BOAccounts As DbSet(Of Raldano.Bayan.Entities.BOAccount)

    Public Overridable Property BoardMembers As DbSet(Of Raldano.Bayan.Entities.BoardMember)

    ''' <summary>
    ''' Entities left pending by a failed SaveChanges stay tracked in their Added, Modified or
    ''' Deleted state. A later SaveChanges on the same context retries them together with anything
    ''' newly added, for example to this set, so a write that must not depend on the failed batch
    ''' needs a new context.
    ''' </summary>
    Public Overridable Property BOErrorLogs As DbSet(Of Raldano.Bayan.Entities.BOErrorLog)

    Public Overridable Property BonusSalaryRules As DbSet(Of Raldano.Bayan.Entities.BonusSalaryRule)

    ''' <summary>
    ''' A store-generated key on an entity added through this set is filled in only after
    ''' SaveChanges succeeds. Until then it holds the type's default, for example 0 for an Integer
    ''' key, so code must not read the key between Add and SaveChanges.
    ''' </summary>
    Public Overridable Property CareerTerminations As DbSet(Of Raldano.Bayan.Entities.CareerTermination)

    Public Overridable Property CustodyItems As DbSet(Of Raldano.Bayan.Entities.CustodyItem)

    ''' <summary>
    ''' Find on DBSchemas, like Find on any set here, takes key values in the order of the entity's
    ''' key properties. Passing the wrong number or type of values throws ArgumentException, and a
    ''' key with no matching row gives Nothing rather than an exception.
    ''' </summary>
    Public Overridable Property DBSchemas As DbSet(Of Raldano.Bayan.Entities.DBSchema)

    Public Overridable Property Deductions As DbSet(Of Raldano.Bayan.Entities.Deduction)

    ''' <summary>
    ''' Remove needs an instance that this context tracks. Calling it on an object loaded by another
    ''' context, or on one built with New, throws InvalidOperationException, so such an object must
    ''' be attached first.
    ''' </summary>
    Public Overridable Property EmployeeAllowances As DbSet(Of Raldano.Bayan.Entities.EmployeeAllowance)

    Public Overridable Property EmployeeCheckLists As DbSet(Of Raldano.Bayan.Entities.EmployeeCheckList)

    Public Overridable Property EmployeeCustodies As DbSet(Of Raldano.Bayan.Entities.EmployeeCustody)

    Public Overridable Property EmployeeDeductions As DbSet(Of Raldano.Bayan.Entities.EmployeeDeduction)

    Public Overridable Property EmployeeDependantOfficialDocumentAttachments As DbSet(Of Raldano.Bayan.Entities.EmployeeDependantOfficialDocumentAttachment)

    ''' <summary>
    ''' The Include overload that takes a lambda is an extension method in System.Data.Entity, which
    ''' is why that namespace is imported. The overload that takes a string compiles with any text
    ''' and fails only when the query runs.
    ''' </summary>
    Public Overridable Property EmployeeDependants As DbSet(Of Raldano.Bayan.Entities.EmployeeDependant)

    Public Overridable Property EmployeeLanguages As DbSet(Of Raldano.Bayan.Entities.EmployeeLanguage)

    Public Overridable Property EmployeeOfficialDocumentAttachments As DbSet(Of Raldano.Bayan.Entities.EmployeeOfficialDocumentAttachment)

    ''' <summary>
    ''' Add marks the given entity Added and also marks Added every untracked entity reachable
    ''' through its navigation properties. Attaching an existing related object first keeps it from
    ''' being inserted a second time.
    ''' </summary>
    Public Overridable Property EmployeePrevJobs As DbSet(Of Raldano.Bayan.Entities.EmployeePrevJob)

    ''' <summary>
    ''' A query written against this or any other set does not run when it is composed. It runs
    ''' when it is enumerated, for example by ToList, First or a For Each loop, and each new
    ''' enumeration runs it against the database again. Find on a set first checks the entities
    ''' this context already tracks, so it can return an instance with unsaved changes instead
    ''' of the stored row.
    ''' </summary>
    Public Overridable Property Employees As DbSet(Of Raldano.Bayan.Entities.Employee)

    ''' <summary>
    ''' First on a query over EmployeeTickets throws InvalidOperationException when no row matches,
    ''' while FirstOrDefault returns Nothing. Single also throws when two or more rows match, so it
    ''' is the check to use when a filter must identify exactly one row.
    ''' </summary>
    Public Overridable Property EmployeeTickets As DbSet(Of Raldano.Bayan.Entities.EmployeeTicket)

    Public Overridable Property EmployeeTypes As DbSet(Of Raldano.Bayan.Entities.EmployeeType)

    Public Overridable Property EmployeeVacationBalances As DbSet(Of Raldano.Bayan.Entities.EmployeeVacationBalance)

    Public Overridable Property EmployeeVacationEntitlements As DbSet(Of Raldano.Bayan.Entities.EmployeeVacationEntitlement)

    ''' <summary>
    ''' Skip on a query over this set needs an OrderBy before it, or EF6 throws
    ''' NotSupportedException when the query runs. For page 3 with 20 rows per page the call is
    ''' Skip(40).Take(20), because pages 1 and 2 cover rows 1 to 40.
    ''' </summary>
    Public Overridable Property EmployeeVacations As DbSet(Of Raldano.Bayan.Entities.EmployeeVacation)

    Public Overridable Property EmploymentCheckLists As DbSet(Of Raldano.Bayan.Entities.EmploymentCheckList)

    Public Overridable Property ExternalInterfaceDetails As DbSet(Of Raldano.Bayan.Entities.ExternalInterfaceDetail)

    Public Overridable Property ExternalInterfaces As DbSet(Of Raldano.Bayan.Entities.ExternalInterface)

    ''' <summary>
    ''' Change detection compares each tracked property with the snapshot taken when the entity was
    ''' loaded. Assigning a property the value it already holds leaves the entity Unchanged, and
    ''' SaveChanges sends no update for it.
    ''' </summary>
    Public Overridable Property FundEmployeeTypes As DbSet(Of Raldano.Bayan.Entities.FundEmployeeType)

    Public Overridable Property FundExclusions As DbSet(Of Raldano.Bayan.Entities.FundExclusion)

    Public Overridable Property Grades As DbSet(Of Raldano.Bayan.Entities.Grade)

    Public Overridable Property HealthStates As DbSet(Of Raldano.Bayan.Entities.HealthState)

    Public Overridable Property HirePoints As DbSet(Of Raldano.Bayan.Entities.HirePoint)

    Public Overridable Property HireSources As DbSet(Of Raldano.Bayan.Entities.HireSource)

    Public Overridable Property MessagesLogs As DbSet(Of Raldano.Bayan.Entities.MessagesLog)

    ''' <summary>
    ''' A Contains test against a local list, for example three key values, becomes an IN condition
    ''' holding those three values. Very long lists make the generated SQL large and slow to
    ''' compile, so such lists are better split into batches.
    ''' </summary>
    Public Overridable Property MonthlyExchangeRates As DbSet(Of Raldano.Bayan.Entities.MonthlyExchangeRate)

    ''' <summary>
    ''' The set is MonthlyLeaves but its element type is MonthlyLeaf. Queries, Set(Of ...) calls
    ''' and new instances must use the type name exactly as written. Renaming either the
    ''' property or the type changes a member that callers compile against.
    ''' </summary>
    Public Overridable Property MonthlyLeaves As DbSet(Of Raldano.Bayan.Entities.MonthlyLeaf)

    ''' <summary>
    ''' Sum or Max over a non-nullable numeric column of MonthlyPayrolls throws
    ''' InvalidOperationException when the filter matches no rows, because SQL returns NULL for an
    ''' empty aggregate. Casting the selected value to a nullable type and applying If(result, 0)
    ''' gives zero instead.
    ''' </summary>
    Public Overridable Property MonthlyPayrolls As DbSet(Of Raldano.Bayan.Entities.MonthlyPayroll)

    Public Overridable Property MonthlyPayrollAccrualPayments As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollAccrualPayment)

    Public Overridable Property MonthlyPayrollAdvances As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollAdvance)

    ''' <summary>
    ''' While AutoDetectChangesEnabled is on, each Add call runs change detection. Adding 1,000
    ''' entities one at a time scans the tracked entities 1,000 times, while AddRange on this or any
    ''' set scans them once for the whole batch.
    ''' </summary>
    Public Overridable Property MonthlyPayrollAllowances As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollAllowance)

    Public Overridable Property MonthlyPayrollCasualSheets As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollCasualSheet)

    Public Overridable Property MonthlyPayrollCityLedgers As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollCityLedger)

    Public Overridable Property MonthlyPayrollDeductions As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollDeduction)

    Public Overridable Property MonthlyPayrollLaborSheets As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollLaborSheet)

    ''' <summary>
    ''' SaveChanges returns the number of state entries it wrote. Adding one
    ''' MonthlyPayrollTaxCalculation and modifying two already tracked ones gives 3, as long as no
    ''' relationship entries are written with them.
    ''' </summary>
    Public Overridable Property MonthlyPayrollTaxCalculations As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollTaxCalculation)

    Public Overridable Property MonthlyPayrollVacations As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollVacation)

    Public Overridable Property Occupations As DbSet(Of Raldano.Bayan.Entities.Occupation)

    Public Overridable Property OfficialDocumentTypes As DbSet(Of Raldano.Bayan.Entities.OfficialDocumentType)

    ''' <summary>
    ''' Two contexts that load the same row and both save it give last-write-wins, unless the entity
    ''' maps a concurrency token. With a token, the second save throws DbUpdateConcurrencyException
    ''' instead.
    ''' </summary>
    Public Overridable Property OvertimeTypes As DbSet(Of Raldano.Bayan.Entities.OvertimeType)

    Public Overridable Property PropertyAllowanceExclusions As DbSet(Of Raldano.Bayan.Entities.PropertyAllowanceExclusion)

    Public Overridable Property PropertyAllowances As DbSet(Of Raldano.Bayan.Entities.PropertyAllowance)

    Public Overridable Property PropertyDeductions As DbSet(Of Raldano.Bayan.Entities.PropertyDeduction)

    Public Overridable Property RecognitionReasons As DbSet(Of Raldano.Bayan.Entities.RecognitionReason)

    Public Overridable Property Salutations As DbSet(Of Raldano.Bayan.Entities.Salutation)

    ''' <summary>
    ''' Methods that EF6 cannot translate, such as a .NET formatting overload of ToString, compile
    ''' against this set but throw NotSupportedException only when the query is enumerated. Calling
    ''' ToList first moves the rest of the work into memory, where such methods are allowed.
    ''' </summary>
    Public Overridable Property SchoolTypes As DbSet(Of Raldano.Bayan.Entities.SchoolType)

    ''' <summary>
    ''' Callers bind to this property name exactly as spelled. Changing the spelling here breaks
    ''' every caller that uses it.
    ''' </summary>
    Public Overridable Property Sponsers As DbSet(Of Raldano.Bayan.Entities.Sponser)

    ''' <summary>
    ''' String comparisons in a query over this set run in the database. Whether "a" equals "A"
    ''' therefore depends on the column's collation, not on .NET rules.
    ''' </summary>
    Public Overridable Property TerminationReasons As DbSet(Of Raldano.Bayan.Entities.TerminationReason)

    Public Overridable Property TicketClasses As DbSet(Of Raldano.Bayan.Entities.TicketClass)

    Public Overridable Property TicketCosts As DbSet(Of Raldano.Bayan.Entities.TicketCost)

    Public Overridable Property TicketSectors As DbSet(Of Raldano.Bayan.Entities.TicketSector)

    ''' <summary>
    ''' AsNoTracking on a query over TKEmployeeMeals returns entities the context does not track,
    ''' which avoids change-detection cost on large reads. Changes made to those instances are not
    ''' saved unless they are attached and marked Modified.
    ''' </summary>
    Public Overridable Property TKEmployeeMeals As DbSet(Of Raldano.Bayan.Entities.TKEmployeeMeal)

    Public Overridable Property TKShiftBreaks As DbSet(Of Raldano.Bayan.Entities.TKShiftBreak)

    Public Overridable Property TRCostItems As DbSet(Of Raldano.Bayan.Entities.TRCostItem)

    Public Overridable Property TRCourseBudgets As DbSet(Of Raldano.Bayan.Entities.TRCourseBudget)

    Public Overridable Property TRCourseStates As DbSet(Of Raldano.Bayan.Entities.TRCourseState)

    Public Overridable Property TRCourseUnits As DbSet(Of Raldano.Bayan.Entities.TRCourseUnit)

    ''' <summary>
    ''' Local lists the entities of this type that the context already tracks, without querying the
    ''' database. It includes Added ones not yet saved, leaves out ones marked Deleted, and stays
    ''' empty until something is loaded or added.
    ''' </summary>
    Public Overridable Property TREmployeeTrainingNeeds As DbSet(Of Raldano.Bayan.Entities.TREmployeeTrainingNeed)

    Public Overridable Property TRInstitutes As DbSet(Of Raldano.Bayan.Entities.TRInstitute)

    Public Overridable Property TROccupationTrainingNeeds As DbSet(Of Raldano.Bayan.Entities.TROccupationTrainingNeed)

    Public Overridable Property TROverallEvaluations As DbSet(Of Raldano.Bayan.Entities.TROverallEvaluation)

    ''' <summary>
    ''' Queries on AsNoTracking return new objects on every run, even for the same row. Two such
    ''' results for one key are different instances, so comparing them by reference gives False.
    ''' </summary>
    Public Overridable Property TRPropertyTrainingNeeds As DbSet(Of Raldano.Bayan.Entities.TRPropertyTrainingNeed)

    Public Overridable Property TRTutors As DbSet(Of Raldano.Bayan.Entities.TRTutor)

    Public Overridable Property TRUnitTrainingNeeds As DbSet(Of Raldano.Bayan.Entities.TRUnitTrainingNeed)

    Public Overridable Property UnitOccupations As DbSet(Of Raldano.Bayan.Entities.UnitOccupation)

    ''' <summary>
    ''' Setting Entry(entity).State to Modified on a detached VacationEntitlement attaches it and
    ''' makes SaveChanges update every mapped column. Any property left at its default on that
    ''' instance then overwrites the stored value.
    ''' </summary>
    Public Overridable Property VacationEntitlements As DbSet(Of Raldano.Bayan.Entities.VacationEntitlement)

    Public Overridable Property VacationRules As DbSet(Of Raldano.Bayan.Entities.VacationRule)

    Public Overridable Property VacationTypes As DbSet(Of Raldano.Bayan.Entities.VacationType)

    Public Overridable Property WarningReasons As DbSet(Of Raldano.Bayan.Entities.WarningReason)

    Public Overridable Property WarningTypes As DbSet(Of Raldano.Bayan.Entities.WarningType)

    ''' <summary>
    ''' Entry(entity).Reload on a tracked WFRequest reads the stored row again and discards unsaved
    ''' edits to its scalar properties. Find alone cannot do this, because it returns the tracked
    ''' instance.
    ''' </summary>
    Public Overridable Property WFRequests As DbSet(Of Raldano.Bayan.Entities.WFRequest)

    Public Overridable Property WFRequestSignatureCandidates As DbSet(Of Raldano.Bayan.Entities.WFRequestSignatureCandidate)

    Public Overridable Property WFRequestSignatures As DbSet(Of Raldano.Bayan.Entities.WFRequestSignature)

    ''' <summary>
    ''' Find loads only the entity itself and applies no Include. Related rows come from lazy
    ''' loading, if the entity supports it, or from Entry(entity).Reference(...).Load() and
    ''' Entry(entity).Collection(...).Load().
    ''' </summary>
    Public Overridable Property WFRequestTypeRules As DbSet(Of Raldano.Bayan.Entities.WFRequestTypeRule)

    Public Overridable Property WFRequestTypes As DbSet(Of Raldano.Bayan.Entities.WFRequestType)

    Public Overridable Property WorkPermits As DbSet(Of Raldano.Bayan.Entities.WorkPermit)

    ''' <summary>
    ''' SqlQuery on this set runs raw SQL and returns tracked InputMask entities, so the result
    ''' columns must supply the entity's mapped properties. Database.SqlQuery returns untracked
    ''' results instead.
    ''' </summary>
    Public Overridable Property InputMasks As DbSet(Of Raldano.Bayan.Entities.InputMask)

    Public Overridable Property CountryInterfaceCodes As DbSet(Of Raldano.Bayan.Entities.CountryInterfaceCode)

    Public Overridable Property WFRequestAttachments As DbSet(Of Raldano.Bayan.Entities.WFRequestAttachment)

    Public Overridable Property Languages As DbSet(Of Raldano.Bayan.Entities.Language)

    Public Overridable Property Religions As DbSet(Of Raldano.Bayan.Entities.Religion)

    Public Overridable Property WFRequestCurrentSignees As DbSet(Of Raldano.Bayan.Entities.WFRequestCurrentSignee)

    ''' <summary>
    ''' ToListAsync and the other async operators also come from the System.Data.Entity import.
    ''' Starting a second operation on the same context before an earlier async call has completed
    ''' throws NotSupportedException, so each call must be awaited before the next.
    ''' </summary>
    Public Overridable Property IndemnityRules As DbSet(Of Raldano.Bayan.Entities.IndemnityRule)

    Public Overridable Property Clusters As DbSet(Of Raldano.Bayan.Entities.Cluster)

    Public Overridable Property Budgets As DbSet(Of Raldano.Bayan.Entities.Budget)

    Public Overridable Property TRSubjects As DbSet(Of Raldano.Bayan.Entities.TRSubject)

    ''' <summary>
    ''' The element type is TRCours, not a name matching the property. Code that creates or
    ''' casts course entities must use TRCours.
    ''' </summary>
    Public Overridable Property TRCourses As DbSet(Of Raldano.Bayan.Entities.TRCours)

    ''' <summary>
    ''' Attach puts a TRUnitTarget into the Unchanged state without querying the database. Nothing
    ''' is written for it unless its properties change afterwards, and attaching an instance whose
    ''' key is already tracked throws InvalidOperationException.
    ''' </summary>
    Public Overridable Property TRUnitTargets As DbSet(Of Raldano.Bayan.Entities.TRUnitTarget)

    Public Overridable Property WFRequestTypeRuleSignatures As DbSet(Of Raldano.Bayan.Entities.WFRequestTypeRuleSignature)

    Public Overridable Property TRCourseCalendars As DbSet(Of Raldano.Bayan.Entities.TRCourseCalendar)

    ''' <summary>
    ''' The element type is TREmployeeCours. The property name and the type name differ, so
    ''' searching for one will not find uses of the other.
    ''' </summary>
    Public Overridable Property TREmployeeCourses As DbSet(Of Raldano.Bayan.Entities.TREmployeeCours)

    ''' <summary>
    ''' Calling ToString on a query composed from this set, before it is enumerated, returns the SQL
    ''' EF6 will send. This shows whether a filter runs in the database or in memory.
    ''' </summary>
    Public Overridable Property TRCourseCalendarCostDetails As DbSet(Of Raldano.Bayan.Entities.TRCourseCalendarCostDetail)

    Public Overridable Property TRCourseCostDetails As DbSet(Of Raldano.Bayan.Entities.TRCourseCostDetail)

    Public Overridable Property SystemLexicons As DbSet(Of Raldano.Bayan.Entities.SystemLexicon)

    ''' <summary>
    ''' Create on this set returns a proxy subclass when proxy creation is enabled and GradeLevel
    ''' qualifies, and such a proxy supports lazy loading. An instance made with New is a plain
    ''' object and does not lazy load related data.
    ''' </summary>
    Public Overridable Property GradeLevels As DbSet(Of Raldano.Bayan.Entities.GradeLevel)

    ''' <summary>
    ''' This set exposes the Property entity from Raldano.Bayan.Entities. An unqualified "Property"
    ''' in code that also imports other namespaces may resolve to a different type.
    ''' </summary>
    Public Overridable Property Properties As DbSet(Of Raldano.Bayan.Entities.Property)

    Public Overridable Property WFRequesterRules As DbSet(Of Raldano.Bayan.Entities.WFRequesterRule)

    Public Overridable Property EmployeeDependantOfficialDocuments As DbSet(Of Raldano.Bayan.Entities.EmployeeDependantOfficialDocument)

    Public Overridable Property EmployeeOfficialDocuments As DbSet(Of Raldano.Bayan.Entities.EmployeeOfficialDocument)

    ''' <summary>
    ''' DbContext validates entities when SaveChanges runs. An OccupationGrade that breaks a
    ''' required or maximum-length rule makes SaveChanges throw DbEntityValidationException before
    ''' any SQL is sent, and its EntityValidationErrors lists each failing property.
    ''' </summary>
    Public Overridable Property OccupationGrades As DbSet(Of Raldano.Bayan.Entities.OccupationGrade)

    Public Overridable Property EmployeeMovementAllowances As DbSet(Of Raldano.Bayan.Entities.EmployeeMovementAllowance)

    Public Overridable Property EmployeeMovementBonusEligibilities As DbSet(Of Raldano.Bayan.Entities.EmployeeMovementBonusEligibility)

    Public Overridable Property EmployeeMovementContractMaritalStates As DbSet(Of Raldano.Bayan.Entities.EmployeeMovementContractMaritalState)

    ''' <summary>
    ''' Once Include has loaded a collection, its size drives the row count. Including two
    ''' collections of 10 rows each on one parent returns 10 × 10 = 100 joined rows for that parent,
    ''' so wide Include chains on this set grow quickly.
    ''' </summary>
    Public Overridable Property EmployeeMovementDependantTicketEntitlements As DbSet(Of Raldano.Bayan.Entities.EmployeeMovementDependantTicketEntitlement)

    ''' <summary>
    ''' The element type is EmployeeMovementIncreas. Renaming the type or this property breaks
    ''' every caller compiled against the current names.
    ''' </summary>
    Public Overridable Property EmployeeMovementIncreases As DbSet(Of Raldano.Bayan.Entities.EmployeeMovementIncreas)

    Public Overridable Property EmployeeMovementOvertimeEligibilities As DbSet(Of Raldano.Bayan.Entities.EmployeeMovementOvertimeEligibility)

    ''' <summary>
    ''' By default SaveChanges sends all pending inserts, updates and deletes for this and every
    ''' other set in one transaction. It orders the commands by the model's relationships, not by
    ''' the order of these properties, and if one command fails none of them is committed.
    ''' </summary>
    Public Overridable Property EmployeeMovements As DbSet(Of Raldano.Bayan.Entities.EmployeeMovement)

    Public Overridable Property EmployeeMovementServiceCharges As DbSet(Of Raldano.Bayan.Entities.EmployeeMovementServiceCharge)

    Public Overridable Property EmployeeMovementTicketEntitlements As DbSet(Of Raldano.Bayan.Entities.EmployeeMovementTicketEntitlement)

    Public Overridable Property MovementReasons As DbSet(Of Raldano.Bayan.Entities.MovementReason)

    Public Overridable Property PayrollMonths As DbSet(Of Raldano.Bayan.Entities.PayrollMonth)

    ''' <summary>
    ''' Count and Any on a query over TKRecords are translated into SQL and return a single value.
    ''' Calling them after ToList first loads every matching row into memory.
    ''' </summary>
    Public Overridable Property TKRecords As DbSet(Of Raldano.Bayan.Entities.TKRecord)

    Public Overridable Property TKDailySheets As DbSet(Of Raldano.Bayan.Entities.TKDailySheet)

    Public Overridable Property MonthlyLatencies As DbSet(Of Raldano.Bayan.Entities.MonthlyLatency)

    Public Overridable Property TKPostings As DbSet(Of Raldano.Bayan.Entities.TKPosting)

    Public Overridable Property SystemCollectionAdminUnits As DbSet(Of Raldano.Bayan.Entities.SystemCollectionAdminUnit)

    ''' <summary>
    ''' Any with a predicate inside a Where on another set becomes an EXISTS subquery. The database
    ''' can stop at the first matching row, while Count() &gt; 0 counts them all.
    ''' </summary>
    Public Overridable Property SystemCollectionOccupations As DbSet(Of Raldano.Bayan.Entities.SystemCollectionOccupation)

    Public Overridable Property SystemCollectionRoles As DbSet(Of Raldano.Bayan.Entities.SystemCollectionRole)

    Public Overridable Property SystemCollectionWFRequestActors As DbSet(Of Raldano.Bayan.Entities.SystemCollectionWFRequestActor)

    Public Overridable Property WFRequestEvents As DbSet(Of Raldano.Bayan.Entities.WFRequestEvent)

    Public Overridable Property SystemCollections As DbSet(Of Raldano.Bayan.Entities.SystemCollection)

    ''' <summary>
    ''' The element type is AdminUnitsArray, with the plural inside the type name. Every other set
    ''' here whose name ends in Arrays follows the same pattern, except EmploymentCheckListArrays,
    ''' whose type is EmploymentCheckListArray.
    ''' </summary>
    Public Overridable Property AdminUnitsArrays As DbSet(Of Raldano.Bayan.Entities.AdminUnitsArray)

    Public Overridable Property EmployeesArrays As DbSet(Of Raldano.Bayan.Entities.EmployeesArray)

    Public Overridable Property EmployeeTypesArrays As DbSet(Of Raldano.Bayan.Entities.EmployeeTypesArray)

    Public Overridable Property VacationTypesArrays As DbSet(Of Raldano.Bayan.Entities.VacationTypesArray)

    ''' <summary>
    ''' Remove marks a row Deleted. If rows in other tables still refer to it and the relationship
    ''' does not cascade, SaveChanges throws DbUpdateException, and the failed delete stays pending
    ''' in the context.
    ''' </summary>
    Public Overridable Property DiscrepancyRules As DbSet(Of Raldano.Bayan.Entities.DiscrepancyRule)

    Public Overridable Property ExtraHoursRules As DbSet(Of Raldano.Bayan.Entities.ExtraHoursRule)

    Public Overridable Property Domains As DbSet(Of Raldano.Bayan.Entities.Domain)

    Public Overridable Property SystemCollectionEmployeeTypes As DbSet(Of Raldano.Bayan.Entities.SystemCollectionEmployeeType)

    Public Overridable Property SystemCollectionGrades As DbSet(Of Raldano.Bayan.Entities.SystemCollectionGrade)

    Public Overridable Property AdminUnitLevels As DbSet(Of Raldano.Bayan.Entities.AdminUnitLevel)

    Public Overridable Property AttendanceSetups As DbSet(Of Raldano.Bayan.Entities.AttendanceSetup)

    Public Overridable Property BonusSalarySetups As DbSet(Of Raldano.Bayan.Entities.BonusSalarySetup)

    Public Overridable Property ClusterPreferences As DbSet(Of Raldano.Bayan.Entities.ClusterPreference)

    Public Overridable Property HRSetups As DbSet(Of Raldano.Bayan.Entities.HRSetup)

    Public Overridable Property IndemnitySetups As DbSet(Of Raldano.Bayan.Entities.IndemnitySetup)

    ''' <summary>
    ''' A query on MainSetups run twice in one context returns the same tracked instances both
    ''' times. Values changed in the database between the two runs are not copied over those
    ''' instances unless Reload or a different merge option is used.
    ''' </summary>
    Public Overridable Property MainSetups As DbSet(Of Raldano.Bayan.Entities.MainSetup)

    Public Overridable Property MealSetups As DbSet(Of Raldano.Bayan.Entities.MealSetup)

    Public Overridable Property MedicalInsuranceSetups As DbSet(Of Raldano.Bayan.Entities.MedicalInsuranceSetup)

    Public Overridable Property OvertimeSetups As DbSet(Of Raldano.Bayan.Entities.OvertimeSetup)

    Public Overridable Property PasswordPolicySetups As DbSet(Of Raldano.Bayan.Entities.PasswordPolicySetup)

    Public Overridable Property PropertyPreferences As DbSet(Of Raldano.Bayan.Entities.PropertyPreference)

    Public Overridable Property ReportSetups As DbSet(Of Raldano.Bayan.Entities.ReportSetup)

    Public Overridable Property ServiceChargeSetups As DbSet(Of Raldano.Bayan.Entities.ServiceChargeSetup)

    ''' <summary>
    ''' Select with an anonymous type or a non-entity class fetches only the chosen columns. The
    ''' projected objects are not tracked, so changing them writes nothing back.
    ''' </summary>
    Public Overridable Property TicketSetups As DbSet(Of Raldano.Bayan.Entities.TicketSetup)

    Public Overridable Property WFSetups As DbSet(Of Raldano.Bayan.Entities.WFSetup)

    Public Overridable Property PropertyWeekendDays As DbSet(Of Raldano.Bayan.Entities.PropertyWeekendDay)

    Public Overridable Property MIClassAges As DbSet(Of Raldano.Bayan.Entities.MIClassAge)

    Public Overridable Property MIClassDependants As DbSet(Of Raldano.Bayan.Entities.MIClassDependant)

    Public Overridable Property MIClasses As DbSet(Of Raldano.Bayan.Entities.MIClass)

    Public Overridable Property MIClassExceptions As DbSet(Of Raldano.Bayan.Entities.MIClassException)

    Public Overridable Property SCPointRules As DbSet(Of Raldano.Bayan.Entities.SCPointRule)

    Public Overridable Property EmployeeTicketBalances As DbSet(Of Raldano.Bayan.Entities.EmployeeTicketBalance)

    ''' <summary>
    ''' RemoveRange marks every entity in the given collection Deleted with a single
    ''' change-detection pass, the counterpart of AddRange. As with Remove, each entity must already
    ''' be tracked by this context.
    ''' </summary>
    Public Overridable Property LoanInstallments As DbSet(Of Raldano.Bayan.Entities.LoanInstallment)

    Public Overridable Property LoanPayments As DbSet(Of Raldano.Bayan.Entities.LoanPayment)

    ''' <summary>
    ''' Queries on this set can be built in steps, for example by adding a Where to an IQueryable
    ''' only when a condition holds, and EF6 still sends one SQL statement. Converting to
    ''' IEnumerable too early moves the remaining filters into memory, after all rows are fetched.
    ''' </summary>
    Public Overridable Property Loans As DbSet(Of Raldano.Bayan.Entities.Loan)

    Public Overridable Property MonthlyPayrollTickets As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollTicket)

    Public Overridable Property WFRequestTypeSetups As DbSet(Of Raldano.Bayan.Entities.WFRequestTypeSetup)

    Public Overridable Property PermissionGroups As DbSet(Of Raldano.Bayan.Entities.PermissionGroup)

    Public Overridable Property PermissionGroupSystemSettings As DbSet(Of Raldano.Bayan.Entities.PermissionGroupSystemSetting)

    Public Overridable Property RoleSystemSettings As DbSet(Of Raldano.Bayan.Entities.RoleSystemSetting)

    Public Overridable Property UserEmployeeTypes As DbSet(Of Raldano.Bayan.Entities.UserEmployeeType)

    Public Overridable Property UserPasswords As DbSet(Of Raldano.Bayan.Entities.UserPassword)

    Public Overridable Property UserProperties As DbSet(Of Raldano.Bayan.Entities.UserProperty)

    Public Overridable Property UserPropertyRoles As DbSet(Of Raldano.Bayan.Entities.UserPropertyRole)

    ''' <summary>
    ''' Any(predicate) lets the database stop at the first match, while Count(predicate) &gt; 0
    ''' counts every match. For an existence test on this set, Any is the cheaper translation.
    ''' </summary>
    Public Overridable Property Users As DbSet(Of Raldano.Bayan.Entities.User)

    Public Overridable Property UserSystemSettings As DbSet(Of Raldano.Bayan.Entities.UserSystemSetting)

    Public Overridable Property UserUnits As DbSet(Of Raldano.Bayan.Entities.UserUnit)

    Public Overridable Property LoanTypes As DbSet(Of Raldano.Bayan.Entities.LoanType)

    Public Overridable Property PayrollSetups As DbSet(Of Raldano.Bayan.Entities.PayrollSetup)

    Public Overridable Property EmployeePrepayments As DbSet(Of Raldano.Bayan.Entities.EmployeePrepayment)

    Public Overridable Property EmployeeSuspensions As DbSet(Of Raldano.Bayan.Entities.EmployeeSuspension)

    Public Overridable Property BankBranchesArrays As DbSet(Of Raldano.Bayan.Entities.BankBranchesArray)

    Public Overridable Property DependantTypesArrays As DbSet(Of Raldano.Bayan.Entities.DependantTypesArray)

    Public Overridable Property EmployeeWarnings As DbSet(Of Raldano.Bayan.Entities.EmployeeWarning)

    Public Overridable Property EmployeeRecognitions As DbSet(Of Raldano.Bayan.Entities.EmployeeRecognition)

    Public Overridable Property EmployeeIncomeTaxSpecialExemptions As DbSet(Of Raldano.Bayan.Entities.EmployeeIncomeTaxSpecialExemption)

    Public Overridable Property IncomeTaxExemptionEmployeeTypes As DbSet(Of Raldano.Bayan.Entities.IncomeTaxExemptionEmployeeType)

    Public Overridable Property IncomeTaxExemptionTypes As DbSet(Of Raldano.Bayan.Entities.IncomeTaxExemptionType)

    Public Overridable Property IncomeTaxFamilyExemptions As DbSet(Of Raldano.Bayan.Entities.IncomeTaxFamilyExemption)

    Public Overridable Property IncomeTaxPersonalExemptions As DbSet(Of Raldano.Bayan.Entities.IncomeTaxPersonalExemption)

    Public Overridable Property IncomeTaxSalaryExemptions As DbSet(Of Raldano.Bayan.Entities.IncomeTaxSalaryExemption)

    ''' <summary>
    ''' In a query over IncomeTaxSlices, a second OrderBy replaces the first. OrderBy(a).OrderBy(b)
    ''' sorts only by b, and ThenBy(b) is needed to keep a as the primary key.
    ''' </summary>
    Public Overridable Property IncomeTaxSlices As DbSet(Of Raldano.Bayan.Entities.IncomeTaxSlice)

    Public Overridable Property IncomeTaxSpecialExemptions As DbSet(Of Raldano.Bayan.Entities.IncomeTaxSpecialExemption)

    Public Overridable Property SocialSecurityExemptions As DbSet(Of Raldano.Bayan.Entities.SocialSecurityExemption)

    Public Overridable Property IncomeTaxSetups As DbSet(Of Raldano.Bayan.Entities.IncomeTaxSetup)

    Public Overridable Property EmployeeBanks As DbSet(Of Raldano.Bayan.Entities.EmployeeBank)

    Public Overridable Property BOAllowanceMappings As DbSet(Of Raldano.Bayan.Entities.BOAllowanceMapping)

    Public Overridable Property BODeductionMappings As DbSet(Of Raldano.Bayan.Entities.BODeductionMapping)

    Public Overridable Property BODueSalaryMappings As DbSet(Of Raldano.Bayan.Entities.BODueSalaryMapping)

    Public Overridable Property BOIndemnityMappings As DbSet(Of Raldano.Bayan.Entities.BOIndemnityMapping)

    Public Overridable Property BOSetups As DbSet(Of Raldano.Bayan.Entities.BOSetup)

    Public Overridable Property BOStatisticMappings As DbSet(Of Raldano.Bayan.Entities.BOStatisticMapping)

    Public Overridable Property BOTicketMappings As DbSet(Of Raldano.Bayan.Entities.BOTicketMapping)

    Public Overridable Property BOVacationTypeMappings As DbSet(Of Raldano.Bayan.Entities.BOVacationTypeMapping)

    Public Overridable Property PropertyCurrencies As DbSet(Of Raldano.Bayan.Entities.PropertyCurrency)

    Public Overridable Property SystemCollectionAllowances As DbSet(Of Raldano.Bayan.Entities.SystemCollectionAllowance)

    Public Overridable Property SystemCollectionDeductions As DbSet(Of Raldano.Bayan.Entities.SystemCollectionDeduction)

    Public Overridable Property SystemCollectionVacationTypes As DbSet(Of Raldano.Bayan.Entities.SystemCollectionVacationType)

    ''' <summary>
    ''' Include returns a new query and leaves the one it was called on unchanged. A call whose
    ''' result is not assigned or chained has no effect on what this set returns.
    ''' </summary>
    Public Overridable Property Companies As DbSet(Of Raldano.Bayan.Entities.Company)

    Public Overridable Property ScouterSetups As DbSet(Of Raldano.Bayan.Entities.ScouterSetup)

    Public Overridable Property TKDeviceEmployees As DbSet(Of Raldano.Bayan.Entities.TKDeviceEmployee)

    Public Overridable Property TKDevices As DbSet(Of Raldano.Bayan.Entities.TKDevice)

    Public Overridable Property TKDeviceTypes As DbSet(Of Raldano.Bayan.Entities.TKDeviceType)

    Public Overridable Property TKDirections As DbSet(Of Raldano.Bayan.Entities.TKDirection)

    Public Overridable Property TKLocationProperties As DbSet(Of Raldano.Bayan.Entities.TKLocationProperty)

    Public Overridable Property TKLocations As DbSet(Of Raldano.Bayan.Entities.TKLocation)

    Public Overridable Property TKTransTypes As DbSet(Of Raldano.Bayan.Entities.TKTransType)

    ''' <summary>
    ''' A local variable used in a filter is read when the query runs, not when the filter is
    ''' written. Changing the variable between composing and enumerating therefore changes the rows
    ''' returned.
    ''' </summary>
    Public Overridable Property BayanSystems As DbSet(Of Raldano.Bayan.Entities.BayanSystem)

    Public Overridable Property BloodTypes As DbSet(Of Raldano.Bayan.Entities.BloodType)

    Public Overridable Property BOVouchTypes As DbSet(Of Raldano.Bayan.Entities.BOVouchType)

    Public Overridable Property DependantRelations As DbSet(Of Raldano.Bayan.Entities.DependantRelation)

    Public Overridable Property VacationCostModes As DbSet(Of Raldano.Bayan.Entities.VacationCostMode)

    ''' <summary>
    ''' ToDictionary on rows loaded from this set throws ArgumentException when two rows produce the
    ''' same key. The key selector must therefore be unique across the loaded rows.
    ''' </summary>
    Public Overridable Property Countries As DbSet(Of Raldano.Bayan.Entities.Country)

    Public Overridable Property Currencies As DbSet(Of Raldano.Bayan.Entities.Currency)

    Public Overridable Property EmployeeNationalities As DbSet(Of Raldano.Bayan.Entities.EmployeeNationality)

    Public Overridable Property DiscrepancyTypes As DbSet(Of Raldano.Bayan.Entities.DiscrepancyType)

    Public Overridable Property EmployeeStates As DbSet(Of Raldano.Bayan.Entities.EmployeeState)

    Public Overridable Property ExternalInterfaceTypes As DbSet(Of Raldano.Bayan.Entities.ExternalInterfaceType)

    Public Overridable Property Genders As DbSet(Of Raldano.Bayan.Entities.Gender)

    Public Overridable Property MaritalStates As DbSet(Of Raldano.Bayan.Entities.MaritalState)

    Public Overridable Property MonthDaysModes As DbSet(Of Raldano.Bayan.Entities.MonthDaysMode)

    Public Overridable Property PayrollCalculationModes As DbSet(Of Raldano.Bayan.Entities.PayrollCalculationMode)

    Public Overridable Property PropertySignificantAllowances As DbSet(Of Raldano.Bayan.Entities.PropertySignificantAllowance)

    Public Overridable Property PropertySignificantDeductions As DbSet(Of Raldano.Bayan.Entities.PropertySignificantDeduction)

    Public Overridable Property SignificantAllowances As DbSet(Of Raldano.Bayan.Entities.SignificantAllowance)

    Public Overridable Property SignificantDeductions As DbSet(Of Raldano.Bayan.Entities.SignificantDeduction)

    Public Overridable Property Designations As DbSet(Of Raldano.Bayan.Entities.Designation)

    Public Overridable Property OvertimeCompensationMethods As DbSet(Of Raldano.Bayan.Entities.OvertimeCompensationMethod)

    ''' <summary>
    ''' For a nullable value-type property, a Visual Basic filter written as = Nothing yields
    ''' Nothing rather than True, so no row matches. Is Nothing tests for null.
    ''' </summary>
    Public Overridable Property SystemCollectionTypes As DbSet(Of Raldano.Bayan.Entities.SystemCollectionType)

    Public Overridable Property SystemCollectionWFRequestIndirectActors As DbSet(Of Raldano.Bayan.Entities.SystemCollectionWFRequestIndirectActor)

    Public Overridable Property SystemLanguages As DbSet(Of Raldano.Bayan.Entities.SystemLanguage)

    Public Overridable Property TKShiftModes As DbSet(Of Raldano.Bayan.Entities.TKShiftMode)

    Public Overridable Property VacationAdjustmentFlags As DbSet(Of Raldano.Bayan.Entities.VacationAdjustmentFlag)

    Public Overridable Property WFRequestEventTypes As DbSet(Of Raldano.Bayan.Entities.WFRequestEventType)

    Public Overridable Property WFRequestIndirectActors As DbSet(Of Raldano.Bayan.Entities.WFRequestIndirectActor)

    Public Overridable Property WFRequestStates As DbSet(Of Raldano.Bayan.Entities.WFRequestState)

    Public Overridable Property PaymentDurations As DbSet(Of Raldano.Bayan.Entities.PaymentDuration)

    Public Overridable Property TKErrors As DbSet(Of Raldano.Bayan.Entities.TKError)

    Public Overridable Property WFRequestActors As DbSet(Of Raldano.Bayan.Entities.WFRequestActor)

    Public Overridable Property EmployeeMovementDetails As DbSet(Of Raldano.Bayan.Entities.EmployeeMovementDetail)

    Public Overridable Property MovementTypes As DbSet(Of Raldano.Bayan.Entities.MovementType)

    ''' <summary>
    ''' A single query cannot combine this set with a set from another BayanEntities instance. Such
    ''' a join throws NotSupportedException because it refers to queries from different contexts.
    ''' </summary>
    Public Overridable Property TKShifts As DbSet(Of Raldano.Bayan.Entities.TKShift)

    Public Overridable Property BankBranches As DbSet(Of Raldano.Bayan.Entities.BankBranch)

    Public Overridable Property Banks As DbSet(Of Raldano.Bayan.Entities.Bank)

    Public Overridable Property ContractTypes As DbSet(Of Raldano.Bayan.Entities.ContractType)

    Public Overridable Property Funds As DbSet(Of Raldano.Bayan.Entities.Fund)

    Public Overridable Property Degrees As DbSet(Of Raldano.Bayan.Entities.Degree)

    Public Overridable Property DependantTypes As DbSet(Of Raldano.Bayan.Entities.DependantType)

    Public Overridable Property EmployeeDegrees As DbSet(Of Raldano.Bayan.Entities.EmployeeDegree)

    Public Overridable Property EmployeeMovementEmployeeTypes As DbSet(Of Raldano.Bayan.Entities.EmployeeMovementEmployeeType)

    Public Overridable Property EmployeeMovementGrades As DbSet(Of Raldano.Bayan.Entities.EmployeeMovementGrade)

    Public Overridable Property EmployeeMovementOccupations As DbSet(Of Raldano.Bayan.Entities.EmployeeMovementOccupation)

    Public Overridable Property EmployeeMovementUnits As DbSet(Of Raldano.Bayan.Entities.EmployeeMovementUnit)

    Public Overridable Property Overtimes As DbSet(Of Raldano.Bayan.Entities.Overtime)

    ''' <summary>
    ''' Querying this set inside a loop sends one command per pass, so 500 passes mean 500 round
    ''' trips. One query using Contains or a join fetches the same rows once.
    ''' </summary>
    Public Overridable Property MonthlyPayrollSSShareDetails As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollSSShareDetail)

    Public Overridable Property PublicHolidays As DbSet(Of Raldano.Bayan.Entities.PublicHoliday)

    Public Overridable Property SocialSecuritySetups As DbSet(Of Raldano.Bayan.Entities.SocialSecuritySetup)

    Public Overridable Property SSShareRules As DbSet(Of Raldano.Bayan.Entities.SSShareRule)

    Public Overridable Property SSShareTypes As DbSet(Of Raldano.Bayan.Entities.SSShareType)

    Public Overridable Property WFRequestCategories As DbSet(Of Raldano.Bayan.Entities.WFRequestCategory)

    ''' <summary>
    ''' The element type keeps a plural inside its name, TKRecordsBuffer, as do MessagesLog,
    ''' VacationEntitlementsExtra, AuditLogDetailsHistory and WFEmployeeNotificationsLog. Code that
    ''' creates or queries these entities must use the type names exactly as written.
    ''' </summary>
    Public Overridable Property TKRecordsBuffers As DbSet(Of Raldano.Bayan.Entities.TKRecordsBuffer)

    Public Overridable Property WFEmailTemplateRules As DbSet(Of Raldano.Bayan.Entities.WFEmailTemplateRule)

    Public Overridable Property WFEmailTemplates As DbSet(Of Raldano.Bayan.Entities.WFEmailTemplate)

    Public Overridable Property VacationEntitlementsExtras As DbSet(Of Raldano.Bayan.Entities.VacationEntitlementsExtra)

    Public Overridable Property EmployeePasswords As DbSet(Of Raldano.Bayan.Entities.EmployeePassword)

    Public Overridable Property EmployeeProperties As DbSet(Of Raldano.Bayan.Entities.EmployeeProperty)

    Public Overridable Property EmployeeSystemSettings As DbSet(Of Raldano.Bayan.Entities.EmployeeSystemSetting)

    Public Overridable Property EventCategories As DbSet(Of Raldano.Bayan.Entities.EventCategory)

    Public Overridable Property EventRuleNotifications As DbSet(Of Raldano.Bayan.Entities.EventRuleNotification)

    Public Overridable Property EventRules As DbSet(Of Raldano.Bayan.Entities.EventRule)

    ''' <summary>
    ''' The element type is named Event, which is a reserved word in Visual Basic. It works here
    ''' because the name is fully qualified; an unqualified use must be written as [Event], and the
    ''' same applies to Property.
    ''' </summary>
    Public Overridable Property Events As DbSet(Of Raldano.Bayan.Entities.Event)

    Public Overridable Property EventTypes As DbSet(Of Raldano.Bayan.Entities.EventType)

    ''' <summary>
    ''' Database.BeginTransaction on this context lets writes to this set and others span several
    ''' SaveChanges calls that commit or roll back together. Without it, each SaveChanges commits on
    ''' its own.
    ''' </summary>
    Public Overridable Property PayrollLogs As DbSet(Of Raldano.Bayan.Entities.PayrollLog)

    Public Overridable Property PayrollLogEmployees As DbSet(Of Raldano.Bayan.Entities.PayrollLogEmployee)

    Public Overridable Property PayrollLogMessages As DbSet(Of Raldano.Bayan.Entities.PayrollLogMessage)

    Public Overridable Property PayrollLogStates As DbSet(Of Raldano.Bayan.Entities.PayrollLogState)

    Public Overridable Property TKErrorLogs As DbSet(Of Raldano.Bayan.Entities.TKErrorLog)

    Public Overridable Property TKErrorLogBuffers As DbSet(Of Raldano.Bayan.Entities.TKErrorLogBuffer)

    Public Overridable Property MonthlyPayrollBankTransfers As DbSet(Of Raldano.Bayan.Entities.MonthlyPayrollBankTransfer)

    Public Overridable Property EmployeeAdminUnits As DbSet(Of Raldano.Bayan.Entities.EmployeeAdminUnit)

    Public Overridable Property EmployeeEmployeeTypes As DbSet(Of Raldano.Bayan.Entities.EmployeeEmployeeType)

    Public Overridable Property EmployeeRoles As DbSet(Of Raldano.Bayan.Entities.EmployeeRole)

    ''' <summary>
    ''' ChangeTracker.Entries lists tracked entities with their state and original values, so
    ''' pending changes can be inspected before SaveChanges writes them. After a successful save,
    ''' Added and Modified entries become Unchanged and Deleted ones are detached.
    ''' </summary>
    Public Overridable Property AuditLogs As DbSet(Of Raldano.Bayan.Entities.AuditLog)

    Public Overridable Property AuditLogActionTypes As DbSet(Of Raldano.Bayan.Entities.AuditLogActionType)

    Public Overridable Property AuditLogHistories As DbSet(Of Raldano.Bayan.Entities.AuditLogHistory)

    Public Overridable Property TKLocationAutoPostTimes As DbSet(Of Raldano.Bayan.Entities.TKLocationAutoPostTime)

    Public Overridable Property ScouterLeaveTypes As DbSet(Of Raldano.Bayan.Entities.ScouterLeaveType)

    Public Overridable Property TKDeviceLeaveKeys As DbSet(Of Raldano.Bayan.Entities.TKDeviceLeaveKey)

    Public Overridable Property WFRequestTypeClosingAgents As DbSet(Of Raldano.Bayan.Entities.WFRequestTypeClosingAgent)

    Public Overridable Property WFRequestTypeImpacts As DbSet(Of Raldano.Bayan.Entities.WFRequestTypeImpact)

    Public Overridable Property AllowancesArrays As DbSet(Of Raldano.Bayan.Entities.AllowancesArray)

    Public Overridable Property CustodyItemsArrays As DbSet(Of Raldano.Bayan.Entities.CustodyItemsArray)

    Public Overridable Property DeductionsArrays As DbSet(Of Raldano.Bayan.Entities.DeductionsArray)

    Public Overridable Property DegreesArrays As DbSet(Of Raldano.Bayan.Entities.DegreesArray)

    Public Overridable Property EmploymentCheckListArrays As DbSet(Of Raldano.Bayan.Entities.EmploymentCheckListArray)

    Public Overridable Property TKErrorsArrays As DbSet(Of Raldano.Bayan.Entities.TKErrorsArray)

    Public Overridable Property AuditLogFields As DbSet(Of Raldano.Bayan.Entities.AuditLogField)

    Public Overridable Property AuditLogTables As DbSet(Of Raldano.Bayan.Entities.AuditLogTable)

    Public Overridable Property BOTCodeSetups As DbSet(Of Raldano.Bayan.Entities.BOTCodeSetup)

    Public Overridable Property BOTCodeSources As DbSet(Of Raldano.Bayan.Entities.BOTCodeSource)

    ''' <summary>
    ''' A long-running query over this set is bounded by Database.CommandTimeout, which uses the
    ''' provider's default when left unset. Setting it on this context affects every later command
    ''' the context sends.
    ''' </summary>
    Public Overridable Property BOVouchers As DbSet(Of Raldano.Bayan.Entities.BOVoucher)

    Public Overridable Property BOVoucherDetails As DbSet(Of Raldano.Bayan.Entities.BOVoucherDetail)

    Public Overridable Property AuditLogDetails As DbSet(Of Raldano.Bayan.Entities.AuditLogDetail)

    Public Overridable Property AuditLogDetailsHistories As DbSet(Of Raldano.Bayan.Entities.AuditLogDetailsHistory)

    Public Overridable Property BOVoucherTypeSetups As DbSet(Of Raldano.Bayan.Entities.BOVoucherTypeSetup)

    Public Overridable Property CustomReportComputedFields As DbSet(Of Raldano.Bayan.Entities.CustomReportComputedField)

    Public Overridable Property CustomReports As DbSet(Of Raldano.Bayan.Entities.CustomReport)

    Public Overridable Property ReportSignatures As DbSet(Of Raldano.Bayan.Entities.ReportSignature)

    Public Overridable Property NotificationMethods As DbSet(Of Raldano.Bayan.Entities.NotificationMethod)

    Public Overridable Property WFNotificationRules As DbSet(Of Raldano.Bayan.Entities.WFNotificationRule)

    Public Overridable Property Roles As DbSet(Of Raldano.Bayan.Entities.Role)

    Public Overridable Property AuditLogTablesArrays As DbSet(Of Raldano.Bayan.Entities.AuditLogTablesArray)

    Public Overridable Property ServiceYearsTypes As DbSet(Of Raldano.Bayan.Entities.ServiceYearsType)

    Public Overridable Property SystemCollectionEmployees As DbSet(Of Raldano.Bayan.Entities.SystemCollectionEmployee)

    ''' <summary>
    ''' Setting Database.Log to a delegate, for example one that writes to Debug output, passes it
    ''' the SQL for every command on this and all other sets. This shows when deferred queries
    ''' actually run.
    ''' </summary>
    Public Overridable Property TextEncodingTypes As DbSet(Of Raldano.Bayan.Entities.TextEncodingType)

    Public Overridable Property CalendarTypes As DbSet(Of Raldano.Bayan.Entities.CalendarType)

    Public Overridable Property NotificationStates As DbSet(Of Raldano.Bayan.Entities.NotificationState)

    Public Overridable Property WFEmployeeNotifications As DbSet(Of Raldano.Bayan.Entities.WFEmployeeNotification)

    Public Overridable Property WFEmployeeNotificationsLogs As DbSet(Of Raldano.Bayan.Entities.WFEmployeeNotificationsLog)

    ''' <summary>
    ''' Where calls chained on a query over TKInterfaceDetails combine as AND conditions in one
    ''' statement. OR across separately built conditions has to be written inside a single
    ''' predicate.
    ''' </summary>
    Public Overridable Property TKInterfaceDetails As DbSet(Of Raldano.Bayan.Entities.TKInterfaceDetail)

    ''' <summary>
    ''' The element type is TKInterfaceLeaf while the set is TKInterfaceLeaves. Use the type
    ''' name as written wherever the entity is created or queried.
    ''' </summary>
    Public Overridable Property TKInterfaceLeaves As DbSet(Of Raldano.Bayan.Entities.TKInterfaceLeaf)

    Public Overridable Property TKInterfaces As DbSet(Of Raldano.Bayan.Entities.TKInterface)

    ''' <summary>
    ''' Once the context is disposed, enumerating a query built from this set, or lazy loading from
    ''' entities it returned, throws InvalidOperationException. Results needed afterwards must be
    ''' materialized with ToList before disposal.
    ''' </summary>
    Public Overridable Property EmployeeNotifications As DbSet(Of Raldano.Bayan.Entities.EmployeeNotification)

End Class
