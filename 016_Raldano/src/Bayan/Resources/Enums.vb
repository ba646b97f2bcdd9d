Namespace Bayan.Resources
''' <summary>
''' Kinds of resource that ResourceManager.GetResourceManagerObject maps to a generated resource class.
''' </summary>
Public Enum ResourceType
    ''' <summary>
    ''' Members without a value are numbered from 0 in declaration order, so Lexicon is 0 and is
    ''' also the value of an unset ResourceType. Daltedex.Resources.ResourceManager converts its own
    ''' ResourceType to this one by number, so inserting or reordering members here changes which
    ''' resource a given Daltedex number reads.
    ''' </summary>
    Lexicon
    Exceptions
    SystemLanguages
    ClusterFlagGroups
    ClusterFlags
    PropertyFlagGroups
    PropertyFlags
    Messages
    EntityTypes
    Menus
    OffDays
    AttendenceSheetViews
    EmployeeStates
    GroupBy
    SortBy
    OvertimeTypes
    MonthNames
    ReportHeaderPositions
    AgeGroups
    Flags
    Currencies
    Countries
    Nationalities
    TKShiftModes
    BayanSystems
    BOVouchTypes
    DependantRelations
    Genders
    DependantTypes
    Designations
    DiscrepancyTypes
    Domains
    ExternalInterfaceTypes
    IncomeTaxExemptionTypes
    MonthDaysModes
    PayrollCalculationModes
    MaritalStatesM
    MaritalStatesF
    InputMasks
    MovementTypes
    OvertimeCompensationMethods
    PaymentDurations
    SignificantAllowances
    SignificantDeductions
    AdminUnitLevels
    SystemCollectionTypes
    TKErrors
    TKDeviceTypes
    TKDirections
    TKTransTypes
    VacationCostModes
    WFRequestActors
    WFRequestEventTypes
    WFRequestStates
    WFRequestTypes
    WFRequestCategories
    LogTables
    LogFields
    InterfaceLineTypes
    AuditLogActionTypes
    EventCategories
    PayrollLogStates
    WFRequestTypeImpacts
    WFRequestTypeClosingAgents
    TCodeSources
    VacationViewOptions
    VacationsOptions
    ReportOptions
    MultiSelectionArrays
    PrintOptions
    Options
    GroupByOptions
    GroupBySortingOptions
    ReportSortingOptions
    EmployeeStatuses
    SalaryOptions
    ReportTypes
    BankTransferTypes
    AllowanceTypes
    OvertimeOptions
    TicketOptions
    States
    CellOptions
    AttendanceSheetModes
    ReportMode
    DateMode
    ReportViewOptions
    SignatureOptions
    HumanResourcesStatisticsRowTypes
    HumanResourcesStatisticsGroupTypes
    HumanResourcesStatisticsSubGroupTypes
    PersonnelActionFormTypes
    NotificationMethods
    TextEncodingTypes
    ServiceYearsTypes
    CalendarTypes
    NotificationStates
    ''' <summary>
    ''' TimekeepingInterfaces is the 98th member, so its value is 97. Report,
    ''' HumanResourcesStatistics and CommonText continue as 98, 99 and 100.
    ''' </summary>
    TimekeepingInterfaces
    ' Report has no resource class of its own.
    Report
    ' The key human resources statistics report's month captions and its common words; read
    ' through a resource manager of their own (no resource class).
    HumanResourcesStatistics
    CommonText
    ' The names that the views and reports use for the same resources.
    AdminUnitLevel = AdminUnitLevels
    ''' <summary>
    ''' Each alias takes the value of the member it names and adds no resource of its own. A lookup
    ''' or Select Case on the value therefore treats AgeGroup and AgeGroups alike, while ToString on
    ''' such a value may return either name.
    ''' </summary>
    AgeGroup = AgeGroups
    AllowanceType = AllowanceTypes
    AllowanceDescription = SignificantAllowances
    DeductionDescription = SignificantDeductions
    BayanSystem = BayanSystems
    ''' <summary>
    ''' DeviceTypes and TKDeviceType both equal TKDeviceTypes, giving one value under three names.
    ''' </summary>
    DeviceTypes = TKDeviceTypes
    TKDeviceType = TKDeviceTypes
    Gender = Genders
    IncomeTaxExemptionType = IncomeTaxExemptionTypes
    InputMask = InputMasks
    InterfaceLineType = InterfaceLineTypes
    Language = SystemLanguages
    LookupTable = TCodeSources
    MaritalStateF = MaritalStatesF
    MaritalStateM = MaritalStatesM
    Menu = Menus
    ''' <summary>
    ''' Month and MonthName both stand for MonthNames.
    ''' </summary>
    Month = MonthNames
    MonthName = MonthNames
    MonthDaysModeArb = MonthDaysModes
    MovementType = MovementTypes
    ServiceYearsTypeName = ServiceYearsTypes
    ShiftModeCode = TKShiftModes
    SystemCollectionTypeName = SystemCollectionTypes
    SystemLookupsResource = EventCategories
    TCDirectionCode = TKDirections
    TKCostMode = VacationCostModes
    TKErrorCode = TKErrors
    TextEncodingTypeName = TextEncodingTypes
    TimekeepingInterface = TimekeepingInterfaces
    TransTypeCode = TKTransTypes
    UserMessages = Messages
    WFReqActorID = WFRequestActors
    WFReqCategory = WFRequestCategories
    ' The names that the report lexicon uses.
    ReportSortingOption = ReportSortingOptions
    EmployeeStatus = EmployeeStatuses
    ReportOption = ReportOptions
    OptionsEnum = Options
    SalaryOption = SalaryOptions
    Status = States
    CellOption = CellOptions
    AttendanceSheetMode = AttendanceSheetModes
    TicketOption = TicketOptions
    BankTransferType = BankTransferTypes
    ReportType = ReportTypes
    OvertimeOption = OvertimeOptions
    VacationsOption = VacationsOptions
    VacationViewOption = VacationViewOptions
    ReportModeEnum = ReportMode
    DateModeEnum = DateMode
    ViewOptions = ReportViewOptions
    WFReqEventTypeID = WFRequestEventTypes
    AuditLogField = LogFields
    AuditLogTables = LogTables
    Entities = EntityTypes
    PersonnelActionFormOptions = PersonnelActionFormTypes
    Country = Countries
    Nationality = Nationalities
    Intial_Notification_State = NotificationStates
    OverTimeCompensationMethod = OvertimeCompensationMethods
    Overtime_Type = OvertimeTypes
    Payment_Duration = PaymentDurations
    PayrollLog_State = PayrollLogStates
    Payroll_Calculation_Mode = PayrollCalculationModes
    ReportHeaderPosition = ReportHeaderPositions
    ''' <summary>
    ''' StringResource and HardCodedTextResources are both 0, the same value as Lexicon and as an
    ''' unset ResourceType.
    ''' </summary>
    StringResource = Lexicon
    ''' <summary>
    ''' A member added after this line without a value would be numbered one past the previous
    ''' member, giving Lexicon plus one, which is Exceptions. A new resource therefore belongs
    ''' before the aliases.
    ''' </summary>
    HardCodedTextResources = Lexicon
End Enum

''' <summary>
''' Embedded XML documents that ResourceManager.GetXmlFileTextReader returns.
''' </summary>
Public Enum XmlType
    ''' <summary>
    ''' DefaultPageMenu is 0, so an unset XmlType, SystemTable and Menus all select this document.
    ''' </summary>
    DefaultPageMenu
    HomePageMenu
    ClusterFlagGroupsData
    PropertyFlagGroupsData
    ClusterFlagsData
    PropertyFlagsData
    UserFlags
    LogTablesData
    ' Reports has no document of its own: its look-ups fail.
    Reports
    ' The names that the views use for the same documents.
    SystemTable = DefaultPageMenu
    Menus = DefaultPageMenu
    Flags = UserFlags
    AuditLogTables = LogTablesData
    ''' <summary>
    ''' Entities and AuditLogTables both equal LogTablesData, which is 7. A member added after this
    ''' line without a value would get 8 and share its value with Reports.
    ''' </summary>
    Entities = LogTablesData
End Enum
End Namespace
