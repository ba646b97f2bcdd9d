' Two enums give numeric keys for resource categories and for XML data sets. Aliases in
' ResourceType let several names resolve to one stored value.
Namespace Daltedex.Resources
''' <summary>
''' Members without an initializer count up from Lexicon = 0 in declaration order. For example,
''' EntityTypes is 8 and MonthNames is 16, so inserting a member shifts every later implicit value
''' and every alias that points at it.
''' </summary>
Public Enum ResourceType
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
    AttendenceViews
    EmployeeStates
    GroupBy
    SortBy
    OvertimeTypes
    MonthNames
    ReportHeaderPositions
    AgeGroups
    UserFlags
    Currencies
    Countries
    Nationalities
    TKShiftModes
    DaltedexSystems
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
    ReportModes
    DateModeEnum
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
    ''' TimekeepingInterfaces is 97, so 98 is unused. Adding two members here would give the second
    ''' one 99, the same value as HumanResourcesStatistics.
    ''' </summary>
    TimekeepingInterfaces
    ' The key HR statistics report's month captions and common texts (the Bayan resources of the same numbers).
    HumanResourcesStatistics = 99
    CommonText = 100
    ' The names that the views and reports use for the same resources.
    ReportSortingOption = ReportSortingOptions
    EmployeeStatus = EmployeeStatuses
    ReportOption = ReportOptions
    OptionsEnum = Options
    SalaryOption = SalaryOptions
    Status = States
    CellOption = CellOptions
    AttendanceSheetMode = AttendanceSheetModes
    TicketOption = TicketOptions
    AllowanceType = AllowanceTypes
    BankTransferType = BankTransferTypes
    ReportType = ReportTypes
    OvertimeOption = OvertimeOptions
    VacationsOption = VacationsOptions
    VacationViewOption = VacationViewOptions
    ReportModeEnum = ReportModes
    ViewOptions = ReportViewOptions
    Country = Countries
    Nationality = Nationalities
    BOVouchType = BOVouchTypes
    CalendarType = CalendarTypes
    Exception = Exceptions
    InterfaceLineType = InterfaceLineTypes
    StringResource = Lexicon
    Common = Lexicon
    Month = MonthNames
End Enum

''' <summary>
''' Values run 0 to 7 in declaration order. XmlType.UserFlags is 6, unrelated to
''' ResourceType.UserFlags, which is 19.
''' </summary>
Public Enum XmlType
    DefaultPageMenu
    HomePageMenu
    ClusterFlagGroupsData
    PropertyFlagGroupsData
    ClusterFlagsData
    PropertyFlagsData
    UserFlags
    LogTablesData
End Enum
End Namespace
