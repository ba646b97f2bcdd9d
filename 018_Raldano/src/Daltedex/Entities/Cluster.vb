' Describes one cluster, which other entities in this namespace point to through their ClusterCode
' and Cluster members and whose collections list those entities back, for example BloodTypes,
' CalendarTypes, CustodyItems and Designations. The constructor gives every collection property an
' empty HashSet, so code that builds a cluster can Add children at once. The four single
' references DBSchema, ClusterPreference, PasswordPolicySetup and Company stay Nothing until they
' are set. Option Strict On applies to this file and turns implicit narrowing conversions and late
' binding into compile errors.
Option Strict On
Imports Raldano.Daltedex.Entities
Namespace Daltedex.Entities
''' <summary>
''' Scalar members (codes, names, logo) sit beside Overridable navigation members; Overridable lets
''' a derived type replace a getter or setter, which a plain property would not allow.
''' </summary>
Public Class Cluster
    ''' <summary>
    ''' Each assignment creates an empty set of its own, so two new clusters start with distinct
    ''' sets; the order of the assignments has no effect because none of them reads another
    ''' property.
    ''' </summary>
    Public Sub New()
        ' An object initializer such as New Cluster With {.CustodyItems = list} runs after this
        ' constructor, so it replaces the empty set rather than being overwritten by it.
        Me.CustodyItems = New HashSet(Of CustodyItem)
        Me.Languages = New HashSet(Of Language)
        Me.Salutations = New HashSet(Of Salutation)
        Me.WFRequestTypes = New HashSet(Of WFRequestType)
        Me.SystemLexicons = New HashSet(Of SystemLexicon)
        Me.WFRequesterRules = New HashSet(Of WFRequesterRule)
        Me.MovementReasons = New HashSet(Of MovementReason)
        Me.TKPostings = New HashSet(Of TKPosting)
        Me.SystemCollections = New HashSet(Of SystemCollection)
        Me.Domains = New HashSet(Of Domain)
        Me.PermissionGroups = New HashSet(Of PermissionGroup)
        Me.Users = New HashSet(Of User)
        Me.IncomeTaxExemptionTypes = New HashSet(Of IncomeTaxExemptionType)
        Me.Companies = New HashSet(Of Company)
        Me.TKDeviceTypes = New HashSet(Of TKDeviceType)
        Me.TKDirections = New HashSet(Of TKDirection)
        Me.TKLocations = New HashSet(Of TKLocation)
        Me.TKTransTypes = New HashSet(Of TKTransType)
        Me.DaltedexSystems = New HashSet(Of DaltedexSystem)
        Me.BloodTypes = New HashSet(Of BloodType)
        Me.BOVouchTypes = New HashSet(Of BOVouchType)
        Me.DependantRelations = New HashSet(Of DependantRelation)
        Me.VacationCostModes = New HashSet(Of VacationCostMode)
        Me.Countries = New HashSet(Of Country)
        Me.Currencies = New HashSet(Of Currency)
        Me.DiscrepancyTypes = New HashSet(Of DiscrepancyType)
        Me.EmployeeStates = New HashSet(Of EmployeeState)
        Me.ExternalInterfaceTypes = New HashSet(Of ExternalInterfaceType)
        Me.Genders = New HashSet(Of Gender)
        Me.MaritalStates = New HashSet(Of MaritalState)
        Me.MonthDaysModes = New HashSet(Of MonthDaysMode)
        Me.PayrollCalculationModes = New HashSet(Of PayrollCalculationMode)
        Me.SignificantAllowances = New HashSet(Of SignificantAllowance)
        Me.SignificantDeductions = New HashSet(Of SignificantDeduction)
        ' Designations collects Designation rows, and each of them holds its own Domains set,
        ' while Domains here is the cluster's own set; the two Domain sets are filled
        ' independently.
        Me.Designations = New HashSet(Of Designation)
        Me.OvertimeCompensationMethods = New HashSet(Of OvertimeCompensationMethod)
        Me.SystemCollectionTypes = New HashSet(Of SystemCollectionType)
        Me.SystemLanguages = New HashSet(Of SystemLanguage)
        Me.TKShiftModes = New HashSet(Of TKShiftMode)
        Me.VacationAdjustmentFlags = New HashSet(Of VacationAdjustmentFlag)
        Me.WFRequestEventTypes = New HashSet(Of WFRequestEventType)
        Me.WFRequestIndirectActors = New HashSet(Of WFRequestIndirectActor)
        Me.WFRequestStates = New HashSet(Of WFRequestState)
        Me.PaymentDurations = New HashSet(Of PaymentDuration)
        Me.TKErrors = New HashSet(Of TKError)
        Me.WFRequestActors = New HashSet(Of WFRequestActor)
        Me.MovementTypes = New HashSet(Of MovementType)
        ' DependantTypes and DependantRelations are both listed here, and a DependantType also
        ' points to its DependantRelation directly, so a type's relation can be reached without
        ' going through the cluster.
        Me.Degrees = New HashSet(Of Degree)
        Me.DependantTypes = New HashSet(Of DependantType)
        Me.WFRequestCategories = New HashSet(Of WFRequestCategory)
        Me.TKErrorLogs = New HashSet(Of TKErrorLog)
        Me.AuditLogActionTypes = New HashSet(Of AuditLogActionType)
        Me.EventCategories = New HashSet(Of EventCategory)
        Me.ScouterLeaveTypes = New HashSet(Of ScouterLeaveType)
        Me.WFRequestTypeClosingAgents = New HashSet(Of WFRequestTypeClosingAgent)
        Me.WFRequestTypeImpacts = New HashSet(Of WFRequestTypeImpact)
        Me.AuditLogTables = New HashSet(Of AuditLogTable)
        Me.BOTCodeSources = New HashSet(Of BOTCodeSource)
        Me.CustomReports = New HashSet(Of CustomReport)
        Me.NotificationMethods = New HashSet(Of NotificationMethod)
        Me.ServiceYearsTypes = New HashSet(Of ServiceYearsType)
        Me.TextEncodingTypes = New HashSet(Of TextEncodingType)
        Me.CalendarTypes = New HashSet(Of CalendarType)
        Me.NotificationStates = New HashSet(Of NotificationState)
        Me.TKInterfaces = New HashSet(Of TKInterface)

    End Sub
    ''' <summary>
    ''' ClusterCode is the value the cluster's children repeat in their own ClusterCode properties;
    ''' changing it here does not update children already in memory.
    ''' </summary>
    Public Property ClusterCode As String
    Public Property ClusterName As String
    Public Property ClusterNameAlternate As String
    ''' <summary>
    ''' CompanyCode is a plain string next to the Company reference, and setting one does not set
    ''' the other.
    ''' </summary>
    Public Property CompanyCode As String
    ''' <summary>
    ''' ClusterLogo holds raw bytes and is Nothing until assigned; the constructor leaves it
    ''' untouched.
    ''' </summary>
    Public Property ClusterLogo As Byte()
    ''' <summary>
    ''' Assigning Nothing to any of these collection properties after construction makes later Add
    ''' or enumeration calls through it throw NullReferenceException, so replace a set with another
    ''' collection rather than clearing the reference.
    ''' </summary>
    Public Overridable Property CustodyItems As ICollection(Of CustodyItem)
    ''' <summary>
    ''' DBSchema is a single reference rather than a set, and it is the cluster's side of
    ''' DBSchema.Cluster.
    ''' </summary>
    Public Overridable Property DBSchema As DBSchema
    Public Overridable Property Languages As ICollection(Of Language)
    Public Overridable Property Salutations As ICollection(Of Salutation)
    Public Overridable Property WFRequestTypes As ICollection(Of WFRequestType)
    Public Overridable Property SystemLexicons As ICollection(Of SystemLexicon)
    Public Overridable Property WFRequesterRules As ICollection(Of WFRequesterRule)
    Public Overridable Property MovementReasons As ICollection(Of MovementReason)
    Public Overridable Property TKPostings As ICollection(Of TKPosting)
    Public Overridable Property SystemCollections As ICollection(Of SystemCollection)
    Public Overridable Property Domains As ICollection(Of Domain)
    ''' <summary>
    ''' ClusterPreference and PasswordPolicySetup are single references that the constructor leaves
    ''' Nothing, so a reader must check for Nothing before using their members.
    ''' </summary>
    Public Overridable Property ClusterPreference As ClusterPreference
    Public Overridable Property PasswordPolicySetup As PasswordPolicySetup
    Public Overridable Property PermissionGroups As ICollection(Of PermissionGroup)
    Public Overridable Property Users As ICollection(Of User)
    Public Overridable Property IncomeTaxExemptionTypes As ICollection(Of IncomeTaxExemptionType)
    ''' <summary>
    ''' Company and Companies are separate members with the same target type: the first is one
    ''' reference next to CompanyCode, the second is a set, and adding to Companies does not set
    ''' Company.
    ''' </summary>
    Public Overridable Property Company As Company
    Public Overridable Property Companies As ICollection(Of Company)
    Public Overridable Property TKDeviceTypes As ICollection(Of TKDeviceType)
    Public Overridable Property TKDirections As ICollection(Of TKDirection)
    Public Overridable Property TKLocations As ICollection(Of TKLocation)
    Public Overridable Property TKTransTypes As ICollection(Of TKTransType)
    Public Overridable Property DaltedexSystems As ICollection(Of DaltedexSystem)
    ''' <summary>
    ''' BloodTypes is the reverse of BloodType.Cluster. Adding a BloodType here does not set its
    ''' Cluster or ClusterCode, so code that builds the graph in memory has to keep both sides
    ''' consistent itself.
    ''' </summary>
    Public Overridable Property BloodTypes As ICollection(Of BloodType)
    Public Overridable Property BOVouchTypes As ICollection(Of BOVouchType)
    Public Overridable Property DependantRelations As ICollection(Of DependantRelation)
    Public Overridable Property VacationCostModes As ICollection(Of VacationCostMode)
    Public Overridable Property Countries As ICollection(Of Country)
    Public Overridable Property Currencies As ICollection(Of Currency)
    Public Overridable Property DiscrepancyTypes As ICollection(Of DiscrepancyType)
    Public Overridable Property EmployeeStates As ICollection(Of EmployeeState)
    Public Overridable Property ExternalInterfaceTypes As ICollection(Of ExternalInterfaceType)
    Public Overridable Property Genders As ICollection(Of Gender)
    Public Overridable Property MaritalStates As ICollection(Of MaritalState)
    Public Overridable Property MonthDaysModes As ICollection(Of MonthDaysMode)
    Public Overridable Property PayrollCalculationModes As ICollection(Of PayrollCalculationMode)
    Public Overridable Property SignificantAllowances As ICollection(Of SignificantAllowance)
    Public Overridable Property SignificantDeductions As ICollection(Of SignificantDeduction)
    Public Overridable Property Designations As ICollection(Of Designation)
    Public Overridable Property OvertimeCompensationMethods As ICollection(Of OvertimeCompensationMethod)
    Public Overridable Property SystemCollectionTypes As ICollection(Of SystemCollectionType)
    Public Overridable Property SystemLanguages As ICollection(Of SystemLanguage)
    Public Overridable Property TKShiftModes As ICollection(Of TKShiftMode)
    Public Overridable Property VacationAdjustmentFlags As ICollection(Of VacationAdjustmentFlag)
    Public Overridable Property WFRequestEventTypes As ICollection(Of WFRequestEventType)
    Public Overridable Property WFRequestIndirectActors As ICollection(Of WFRequestIndirectActor)
    Public Overridable Property WFRequestStates As ICollection(Of WFRequestState)
    Public Overridable Property PaymentDurations As ICollection(Of PaymentDuration)
    Public Overridable Property TKErrors As ICollection(Of TKError)
    Public Overridable Property WFRequestActors As ICollection(Of WFRequestActor)
    Public Overridable Property MovementTypes As ICollection(Of MovementType)
    Public Overridable Property Degrees As ICollection(Of Degree)
    Public Overridable Property DependantTypes As ICollection(Of DependantType)
    Public Overridable Property WFRequestCategories As ICollection(Of WFRequestCategory)
    Public Overridable Property TKErrorLogs As ICollection(Of TKErrorLog)
    Public Overridable Property AuditLogActionTypes As ICollection(Of AuditLogActionType)
    Public Overridable Property EventCategories As ICollection(Of EventCategory)
    Public Overridable Property ScouterLeaveTypes As ICollection(Of ScouterLeaveType)
    Public Overridable Property WFRequestTypeClosingAgents As ICollection(Of WFRequestTypeClosingAgent)
    Public Overridable Property WFRequestTypeImpacts As ICollection(Of WFRequestTypeImpact)
    Public Overridable Property AuditLogTables As ICollection(Of AuditLogTable)
    Public Overridable Property BOTCodeSources As ICollection(Of BOTCodeSource)
    Public Overridable Property CustomReports As ICollection(Of CustomReport)
    Public Overridable Property NotificationMethods As ICollection(Of NotificationMethod)
    Public Overridable Property ServiceYearsTypes As ICollection(Of ServiceYearsType)
    Public Overridable Property TextEncodingTypes As ICollection(Of TextEncodingType)
    Public Overridable Property CalendarTypes As ICollection(Of CalendarType)
    Public Overridable Property NotificationStates As ICollection(Of NotificationState)
    Public Overridable Property TKInterfaces As ICollection(Of TKInterface)
End Class
End Namespace
