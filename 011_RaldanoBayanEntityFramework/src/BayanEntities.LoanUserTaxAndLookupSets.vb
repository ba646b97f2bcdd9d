' Declares the sets through which Entity Framework 6 reaches the Bayan entity types on the
' BayanEntities context: loans, payroll, users and permissions, income tax, BO mappings, TK
' devices and shifts, WF requests, employee movements and many small lookup types. The entity
' classes come from the imported Raldano.Bayan.Entities namespace. DbContext finds these DbSet
' properties by reflection when it builds its model, so each listed type becomes part of the
' mapping. Each set is then the entry point for LINQ queries and for Add and Remove calls, which
' reach the database only when SaveChanges runs on the same context instance.
Imports Raldano.Bayan.Entities

Partial Public Class BayanEntities
    Inherits System.Data.Entity.DbContext

    ''' <summary>
    ''' The DbContext constructor assigns a set to each auto-property like this one that has a
    ''' public setter. Callers can use it right after creating the context without checking for
    ''' Nothing. Assigning Nothing to it later makes calls through the property fail.
    ''' </summary>
    Public Property LoanInstallments() As System.Data.Entity.DbSet(Of LoanInstallment)

    Public Property LoanPayments() As System.Data.Entity.DbSet(Of LoanPayment)

    ''' <summary>
    ''' Find on this set looks at entities the context already tracks before it queries, so calling
    ''' Loans.Find(5) twice on one context reaches the database at most once for key 5. A LINQ query
    ''' such as Loans.Where(...) is translated to SQL and runs again each time it is enumerated.
    ''' </summary>
    Public Property Loans() As System.Data.Entity.DbSet(Of Loan)

    Public Property MonthlyPayrollTickets() As System.Data.Entity.DbSet(Of MonthlyPayrollTicket)

    Public Property WFRequestTypeSetups() As System.Data.Entity.DbSet(Of WFRequestTypeSetup)

    Public Property PermissionGroups() As System.Data.Entity.DbSet(Of PermissionGroup)

    Public Property PermissionGroupSystemSettings() As System.Data.Entity.DbSet(Of PermissionGroupSystemSetting)

    Public Property RoleSystemSettings() As System.Data.Entity.DbSet(Of RoleSystemSetting)

    Public Property UserEmployeeTypes() As System.Data.Entity.DbSet(Of UserEmployeeType)

    Public Property UserPasswords() As System.Data.Entity.DbSet(Of UserPassword)

    Public Property UserProperties() As System.Data.Entity.DbSet(Of UserProperty)

    Public Property UserPropertyRoles() As System.Data.Entity.DbSet(Of UserPropertyRole)

    ''' <summary>
    ''' Removing a set such as this one drops its type from the model only if no other mapped entity
    ''' reaches it through a navigation property. A model change alters the schema EF expects, so an
    ''' existing database may then no longer match.
    ''' </summary>
    Public Property Users() As System.Data.Entity.DbSet(Of User)

    Public Property UserSystemSettings() As System.Data.Entity.DbSet(Of UserSystemSetting)

    Public Property UserUnits() As System.Data.Entity.DbSet(Of UserUnit)

    Public Property LoanTypes() As System.Data.Entity.DbSet(Of LoanType)

    Public Property PayrollSetups() As System.Data.Entity.DbSet(Of PayrollSetup)

    ''' <summary>
    ''' Entities added through any set here stay in the Added state, and queries from other contexts
    ''' cannot see them, until SaveChanges writes all pending changes of this context in one
    ''' transaction.
    ''' </summary>
    Public Property EmployeePrepayments() As System.Data.Entity.DbSet(Of EmployeePrepayment)

    Public Property EmployeeSuspensions() As System.Data.Entity.DbSet(Of EmployeeSuspension)

    ''' <summary>
    ''' BankBranchesArray and BankBranch, whose set is declared further down, are separate entity
    ''' types with separate sets. A query on one never returns rows of the other.
    ''' </summary>
    Public Property BankBranchesArrays() As System.Data.Entity.DbSet(Of BankBranchesArray)

    Public Property DependantTypesArrays() As System.Data.Entity.DbSet(Of DependantTypesArray)

    Public Property EmployeeWarnings() As System.Data.Entity.DbSet(Of EmployeeWarning)

    Public Property EmployeeRecognitions() As System.Data.Entity.DbSet(Of EmployeeRecognition)

    ''' <summary>
    ''' The income tax sets from here through IncomeTaxSetups are grouped only for reading. The
    ''' order of declaration has no effect on the mapping, so a new set can go anywhere in the
    ''' class.
    ''' </summary>
    Public Property EmployeeIncomeTaxSpecialExemptions() As System.Data.Entity.DbSet(Of EmployeeIncomeTaxSpecialExemption)

    Public Property IncomeTaxExemptionEmployeeTypes() As System.Data.Entity.DbSet(Of IncomeTaxExemptionEmployeeType)

    Public Property IncomeTaxExemptionTypes() As System.Data.Entity.DbSet(Of IncomeTaxExemptionType)

    Public Property IncomeTaxFamilyExemptions() As System.Data.Entity.DbSet(Of IncomeTaxFamilyExemption)

    Public Property IncomeTaxPersonalExemptions() As System.Data.Entity.DbSet(Of IncomeTaxPersonalExemption)

    Public Property IncomeTaxSalaryExemptions() As System.Data.Entity.DbSet(Of IncomeTaxSalaryExemption)

    Public Property IncomeTaxSlices() As System.Data.Entity.DbSet(Of IncomeTaxSlice)

    Public Property IncomeTaxSpecialExemptions() As System.Data.Entity.DbSet(Of IncomeTaxSpecialExemption)

    Public Property SocialSecurityExemptions() As System.Data.Entity.DbSet(Of SocialSecurityExemption)

    Public Property IncomeTaxSetups() As System.Data.Entity.DbSet(Of IncomeTaxSetup)

    Public Property EmployeeBanks() As System.Data.Entity.DbSet(Of EmployeeBank)

    ''' <summary>
    ''' Each BO mapping set stands on its own at the context level. Any link between these types
    ''' comes from keys or navigation properties on the entity classes, not from these declarations.
    ''' </summary>
    Public Property BOAllowanceMappings() As System.Data.Entity.DbSet(Of BOAllowanceMapping)

    Public Property BODeductionMappings() As System.Data.Entity.DbSet(Of BODeductionMapping)

    Public Property BODueSalaryMappings() As System.Data.Entity.DbSet(Of BODueSalaryMapping)

    Public Property BOIndemnityMappings() As System.Data.Entity.DbSet(Of BOIndemnityMapping)

    Public Property BOSetups() As System.Data.Entity.DbSet(Of BOSetup)

    Public Property BOStatisticMappings() As System.Data.Entity.DbSet(Of BOStatisticMapping)

    Public Property BOTicketMappings() As System.Data.Entity.DbSet(Of BOTicketMapping)

    Public Property BOVacationTypeMappings() As System.Data.Entity.DbSet(Of BOVacationTypeMapping)

    Public Property PropertyCurrencies() As System.Data.Entity.DbSet(Of PropertyCurrency)

    Public Property SystemCollectionAllowances() As System.Data.Entity.DbSet(Of SystemCollectionAllowance)

    Public Property SystemCollectionDeductions() As System.Data.Entity.DbSet(Of SystemCollectionDeduction)

    Public Property SystemCollectionVacationTypes() As System.Data.Entity.DbSet(Of SystemCollectionVacationType)

    Public Property Companies() As System.Data.Entity.DbSet(Of Company)

    Public Property ScouterSetups() As System.Data.Entity.DbSet(Of ScouterSetup)

    ''' <summary>
    ''' Loading TKDeviceEmployees does not by itself load related TKDevices rows. Related data
    ''' arrives through Include, lazy loading if the entity classes allow it, or a separate query on
    ''' the other set.
    ''' </summary>
    Public Property TKDeviceEmployees() As System.Data.Entity.DbSet(Of TKDeviceEmployee)

    Public Property TKDevices() As System.Data.Entity.DbSet(Of TKDevice)

    Public Property TKDeviceTypes() As System.Data.Entity.DbSet(Of TKDeviceType)

    Public Property TKDirections() As System.Data.Entity.DbSet(Of TKDirection)

    Public Property TKLocationProperties() As System.Data.Entity.DbSet(Of TKLocationProperty)

    Public Property TKLocations() As System.Data.Entity.DbSet(Of TKLocation)

    Public Property TKTransTypes() As System.Data.Entity.DbSet(Of TKTransType)

    ''' <summary>
    ''' The sets from here to EmployeeMovementUnits are queried the same way as the others. The
    ''' context gives them no read-only behaviour, so edits to entities loaded from them are saved
    ''' by SaveChanges like any other tracked change.
    ''' </summary>
    Public Property BayanSystems() As System.Data.Entity.DbSet(Of BayanSystem)

    Public Property BloodTypes() As System.Data.Entity.DbSet(Of BloodType)

    Public Property BOVouchTypes() As System.Data.Entity.DbSet(Of BOVouchType)

    Public Property DependantRelations() As System.Data.Entity.DbSet(Of DependantRelation)

    Public Property VacationCostModes() As System.Data.Entity.DbSet(Of VacationCostMode)

    Public Property Countries() As System.Data.Entity.DbSet(Of Country)

    Public Property Currencies() As System.Data.Entity.DbSet(Of Currency)

    Public Property EmployeeNationalities() As System.Data.Entity.DbSet(Of EmployeeNationality)

    Public Property DiscrepancyTypes() As System.Data.Entity.DbSet(Of DiscrepancyType)

    Public Property EmployeeStates() As System.Data.Entity.DbSet(Of EmployeeState)

    Public Property ExternalInterfaceTypes() As System.Data.Entity.DbSet(Of ExternalInterfaceType)

    Public Property Genders() As System.Data.Entity.DbSet(Of Gender)

    Public Property MaritalStates() As System.Data.Entity.DbSet(Of MaritalState)

    Public Property MonthDaysModes() As System.Data.Entity.DbSet(Of MonthDaysMode)

    Public Property PayrollCalculationModes() As System.Data.Entity.DbSet(Of PayrollCalculationMode)

    Public Property PropertySignificantAllowances() As System.Data.Entity.DbSet(Of PropertySignificantAllowance)

    Public Property PropertySignificantDeductions() As System.Data.Entity.DbSet(Of PropertySignificantDeduction)

    Public Property SignificantAllowances() As System.Data.Entity.DbSet(Of SignificantAllowance)

    Public Property SignificantDeductions() As System.Data.Entity.DbSet(Of SignificantDeduction)

    Public Property Designations() As System.Data.Entity.DbSet(Of Designation)

    Public Property OvertimeCompensationMethods() As System.Data.Entity.DbSet(Of OvertimeCompensationMethod)

    Public Property SystemCollectionTypes() As System.Data.Entity.DbSet(Of SystemCollectionType)

    Public Property SystemCollectionWFRequestIndirectActors() As System.Data.Entity.DbSet(Of SystemCollectionWFRequestIndirectActor)

    Public Property SystemLanguages() As System.Data.Entity.DbSet(Of SystemLanguage)

    Public Property TKShiftModes() As System.Data.Entity.DbSet(Of TKShiftMode)

    Public Property VacationAdjustmentFlags() As System.Data.Entity.DbSet(Of VacationAdjustmentFlag)

    Public Property WFRequestEventTypes() As System.Data.Entity.DbSet(Of WFRequestEventType)

    Public Property WFRequestIndirectActors() As System.Data.Entity.DbSet(Of WFRequestIndirectActor)

    Public Property WFRequestStates() As System.Data.Entity.DbSet(Of WFRequestState)

    Public Property PaymentDurations() As System.Data.Entity.DbSet(Of PaymentDuration)

    Public Property TKErrors() As System.Data.Entity.DbSet(Of TKError)

    Public Property WFRequestActors() As System.Data.Entity.DbSet(Of WFRequestActor)

    ''' <summary>
    ''' EmployeeMovementDetail and MovementType get their own sets here, away from the other
    ''' EmployeeMovement sets near the end. Placement does not change how EF maps or queries them.
    ''' </summary>
    Public Property EmployeeMovementDetails() As System.Data.Entity.DbSet(Of EmployeeMovementDetail)

    Public Property MovementTypes() As System.Data.Entity.DbSet(Of MovementType)

    Public Property TKShifts() As System.Data.Entity.DbSet(Of TKShift)

    Public Property BankBranches() As System.Data.Entity.DbSet(Of BankBranch)

    Public Property Banks() As System.Data.Entity.DbSet(Of Bank)

    Public Property ContractTypes() As System.Data.Entity.DbSet(Of ContractType)

    Public Property Funds() As System.Data.Entity.DbSet(Of Fund)

    Public Property Degrees() As System.Data.Entity.DbSet(Of Degree)

    Public Property DependantTypes() As System.Data.Entity.DbSet(Of DependantType)

    Public Property EmployeeDegrees() As System.Data.Entity.DbSet(Of EmployeeDegree)

    Public Property EmployeeMovementEmployeeTypes() As System.Data.Entity.DbSet(Of EmployeeMovementEmployeeType)

    Public Property EmployeeMovementGrades() As System.Data.Entity.DbSet(Of EmployeeMovementGrade)

    Public Property EmployeeMovementOccupations() As System.Data.Entity.DbSet(Of EmployeeMovementOccupation)

    ''' <summary>
    ''' A new entity type becomes queryable through the context when a property of this same shape
    ''' is added. It needs a public setter so that the constructor fills it in.
    ''' </summary>
    Public Property EmployeeMovementUnits() As System.Data.Entity.DbSet(Of EmployeeMovementUnit)
End Class
