' Describes one site: its name, address and contact fields, social security registration fields,
' HR and TK block flags, single references to per-site setup objects, Country and Cluster, and
' collections of everything kept per site, from rules and code tables to users, pay months and
' workflow settings. The constructor sets both block flags to False and gives each collection
' property an empty HashSet, so a new instance can be filled without null checks. The single
' references stay Nothing until assigned. Code is a read-only alias of PropertyCode.
' PayrollMonth.MainSetup reads through this class's MainSetup, so that reference must be loaded
' before pay-month code uses it.
Namespace Bayan.Entities
Public Class [Property]
    ''' <summary>
    ''' Runs on every New [Property](). The collection properties have no initializers of their own,
    ''' so this is the only place they get a value. A collection property added to the class stays
    ''' Nothing unless it is also given a line here.
    ''' </summary>
    Public Sub New()
        ' Booleans already default to False, so these two lines only state the starting value:
        ' HRBlocked and TKBlocked both begin False.
        HRBlocked = False
        TKBlocked = False
        ' Each HashSet ignores an Add of an element equal, by the element type's own Equals and
        ' GetHashCode, to one it already holds, so duplicates are dropped without an error.
        Me.AdminUnits = New HashSet(Of AdminUnit)
        Me.AgeGroups = New HashSet(Of AgeGroup)
        Me.Allowances = New HashSet(Of Allowance)
        Me.BOAccounts = New HashSet(Of BOAccount)
        Me.BonusSalaryRules = New HashSet(Of BonusSalaryRule)
        Me.Deductions = New HashSet(Of Deduction)
        Me.EmployeeTypes = New HashSet(Of EmployeeType)
        Me.EmploymentCheckLists = New HashSet(Of EmploymentCheckList)
        Me.ExternalInterfaces = New HashSet(Of ExternalInterface)
        Me.GradeLevels = New HashSet(Of GradeLevel)
        Me.Grades = New HashSet(Of Grade)
        Me.HealthStates = New HashSet(Of HealthState)
        Me.HirePoints = New HashSet(Of HirePoint)
        Me.HireSources = New HashSet(Of HireSource)
        Me.IndemnityRules = New HashSet(Of IndemnityRule)
        Me.InputMasks = New HashSet(Of InputMask)
        Me.Occupations = New HashSet(Of Occupation)
        Me.OfficialDocumentTypes = New HashSet(Of OfficialDocumentType)
        Me.OvertimeTypes = New HashSet(Of OvertimeType)
        Me.PropertyAllowances = New HashSet(Of PropertyAllowance)
        Me.PropertyDeductions = New HashSet(Of PropertyDeduction)
        Me.RecognitionReasons = New HashSet(Of RecognitionReason)
        Me.SchoolTypes = New HashSet(Of SchoolType)
        Me.Sponsers = New HashSet(Of Sponser)
        Me.TerminationReasons = New HashSet(Of TerminationReason)
        Me.TicketClasses = New HashSet(Of TicketClass)
        Me.TicketSectors = New HashSet(Of TicketSector)
        Me.TRCostItems = New HashSet(Of TRCostItem)
        Me.TRCourseBudgets = New HashSet(Of TRCourseBudget)
        Me.TRCourses = New HashSet(Of TRCours)
        Me.TRCourseStates = New HashSet(Of TRCourseState)
        Me.TRInstitutes = New HashSet(Of TRInstitute)
        Me.TROverallEvaluations = New HashSet(Of TROverallEvaluation)
        Me.TRPropertyTrainingNeeds = New HashSet(Of TRPropertyTrainingNeed)
        Me.TRSubjects = New HashSet(Of TRSubject)
        Me.TRTutors = New HashSet(Of TRTutor)
        Me.VacationTypes = New HashSet(Of VacationType)
        Me.WarningReasons = New HashSet(Of WarningReason)
        Me.WarningTypes = New HashSet(Of WarningType)
        Me.WFRequestTypeRuleSignatures = New HashSet(Of WFRequestTypeRuleSignature)
        Me.WorkPermits = New HashSet(Of WorkPermit)
        Me.WFRequesterRules = New HashSet(Of WFRequesterRule)
        ' WFRequesterRules1 is a second, separate set with the same element type as
        ' WFRequesterRules; the two are filled independently, and adding to one leaves the other
        ' unchanged.
        Me.WFRequesterRules1 = New HashSet(Of WFRequesterRule)
        ' PayrollMonths holds PayrollMonth records, each of which also has its own [Property]
        ' reference; this code does not update either side when the other is set.
        Me.PayrollMonths = New HashSet(Of PayrollMonth)
        Me.DiscrepancyRules = New HashSet(Of DiscrepancyRule)
        Me.ExtraHoursRules = New HashSet(Of ExtraHoursRule)
        Me.PropertyWeekendDays = New HashSet(Of PropertyWeekendDay)
        Me.MIClasses = New HashSet(Of MIClass)
        Me.SCPointRules = New HashSet(Of SCPointRule)
        Me.UserProperties = New HashSet(Of UserProperty)
        Me.LoanTypes = New HashSet(Of LoanType)
        Me.PermissionGroups = New HashSet(Of PermissionGroup)
        Me.IncomeTaxFamilyExemptions = New HashSet(Of IncomeTaxFamilyExemption)
        Me.IncomeTaxPersonalExemptions = New HashSet(Of IncomeTaxPersonalExemption)
        Me.IncomeTaxSalaryExemptions = New HashSet(Of IncomeTaxSalaryExemption)
        Me.IncomeTaxSlices = New HashSet(Of IncomeTaxSlice)
        Me.IncomeTaxSpecialExemptions = New HashSet(Of IncomeTaxSpecialExemption)
        Me.BOAllowanceMappings = New HashSet(Of BOAllowanceMapping)
        Me.BODeductionMappings = New HashSet(Of BODeductionMapping)
        Me.BODueSalaryMappings = New HashSet(Of BODueSalaryMapping)
        Me.BOIndemnityMappings = New HashSet(Of BOIndemnityMapping)
        Me.BOStatisticMappings = New HashSet(Of BOStatisticMapping)
        Me.BOTicketMappings = New HashSet(Of BOTicketMapping)
        Me.BOVacationTypeMappings = New HashSet(Of BOVacationTypeMapping)
        Me.PropertyCurrencies = New HashSet(Of PropertyCurrency)
        Me.TKLocationProperties = New HashSet(Of TKLocationProperty)
        Me.SocialSecurityExemptions = New HashSet(Of SocialSecurityExemption)
        Me.TKShifts = New HashSet(Of TKShift)
        Me.BankBranches = New HashSet(Of BankBranch)
        Me.Banks = New HashSet(Of Bank)
        Me.ContractTypes = New HashSet(Of ContractType)
        Me.Funds = New HashSet(Of Fund)
        Me.Users = New HashSet(Of User)
        ' SSShareRules and SSShareTypes are both kept here, and each SSShareType also has its own
        ' SSShareRules set, so a rule can be reached from the site or from its type.
        Me.SSShareRules = New HashSet(Of SSShareRule)
        Me.SSShareTypes = New HashSet(Of SSShareType)
        Me.PublicHolidays = New HashSet(Of PublicHoliday)
        Me.WFEmailTemplateRules = New HashSet(Of WFEmailTemplateRule)
        Me.WFEmailTemplates = New HashSet(Of WFEmailTemplate)
        Me.EmployeeProperties = New HashSet(Of EmployeeProperty)
        Me.EventRuleNotifications = New HashSet(Of EventRuleNotification)
        Me.EventRules = New HashSet(Of EventRule)
        Me.Events = New HashSet(Of [Event])
        Me.EventTypes = New HashSet(Of EventType)
        Me.TKErrorLogs = New HashSet(Of TKErrorLog)
        Me.AdminUnitLevels = New HashSet(Of AdminUnitLevel)
        Me.BOTCodeSetups = New HashSet(Of BOTCodeSetup)
        Me.BOVoucherTypeSetups = New HashSet(Of BOVoucherTypeSetup)
        Me.ReportSignatures = New HashSet(Of ReportSignature)
        ' Like WFRequesterRules1, ReportSignatures_SignaturePropertyCode and, two lines down,
        ' WFNotificationRules_RecipientPropertyCode are separate sets with the same element type
        ' as the collection just above each of them.
        Me.ReportSignatures_SignaturePropertyCode = New HashSet(Of ReportSignature)
        Me.WFNotificationRules = New HashSet(Of WFNotificationRule)
        Me.WFNotificationRules_RecipientPropertyCode = New HashSet(Of WFNotificationRule)
        Me.Roles = New HashSet(Of Role)
    End Sub
    ''' <summary>
    ''' ClusterCode and PropertyCode are plain strings. The same pair of fields appears on
    ''' PayrollMonth, PropertyAllowance, PropertyAllowanceExclusion, PropertyCurrency, SCPointRule,
    ''' SSShareRule and SSShareType, most of them next to a [Property] reference, and nothing here
    ''' keeps the strings and the reference in step.
    ''' </summary>
    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    Public Property PropertyName() As String
    Public Property PropertyNameAlternate() As String
    Public Property PropertyAddress() As String
    Public Property PropertyAddressAlternate() As String
    Public Property PropertyIncomeTaxNumber() As String
    Public Property PropertyPOBox() As String
    Public Property PropertyPhone() As String
    Public Property PropertyMobile() As String
    ''' <summary>
    ''' A raw byte array with no initializer, so it is Nothing until assigned; this class does not
    ''' check its content.
    ''' </summary>
    Public Property PropertyLogo() As Byte()
    ''' <summary>
    ''' HRBlocked and TKBlocked are independent flags; setting one has no effect on the other.
    ''' </summary>
    Public Property HRBlocked() As System.Boolean
    Public Property TKBlocked() As System.Boolean
    Public Property City() As String
    Public Property PostalCode() As String
    Public Property MOLNumber() As String
    ''' <summary>
    ''' CountryCode is a string separate from the Country reference further down; this class does
    ''' not keep the two in step.
    ''' </summary>
    Public Property CountryCode() As String
    Public Property PropertyHeadPropertyCode() As String
    Public Property PropertyHeadNumber() As String
    Public Property SocialSecurityPropertyNumber() As String
    Public Property SocialSecurityPropertyName() As String
    Public Property SocialSecurityLiaisonName() As String
    Public Property SocialSecurityCompanyName() As String
    Public Property PropertyRepresentativeName() As String
    Public Property PropertyDistrictName() As String
    Public Property PropertyStreetName() As String
    Public Overridable Property AdminUnits() As ICollection(Of AdminUnit)
    Public Overridable Property AgeGroups() As ICollection(Of AgeGroup)
    Public Overridable Property Allowances() As ICollection(Of Allowance)
    Public Overridable Property BOAccounts() As ICollection(Of BOAccount)
    Public Overridable Property BonusSalaryRules() As ICollection(Of BonusSalaryRule)
    Public Overridable Property Deductions() As ICollection(Of Deduction)
    ''' <summary>
    ''' Employee is a single reference, not a collection, so the constructor leaves it Nothing.
    ''' </summary>
    Public Overridable Property Employee() As Employee
    Public Overridable Property EmployeeTypes() As ICollection(Of EmployeeType)
    Public Overridable Property EmploymentCheckLists() As ICollection(Of EmploymentCheckList)
    Public Overridable Property ExternalInterfaces() As ICollection(Of ExternalInterface)
    Public Overridable Property GradeLevels() As ICollection(Of GradeLevel)
    Public Overridable Property Grades() As ICollection(Of Grade)
    Public Overridable Property HealthStates() As ICollection(Of HealthState)
    Public Overridable Property HirePoints() As ICollection(Of HirePoint)
    Public Overridable Property HireSources() As ICollection(Of HireSource)
    Public Overridable Property IndemnityRules() As ICollection(Of IndemnityRule)
    Public Overridable Property InputMasks() As ICollection(Of InputMask)
    Public Overridable Property Occupations() As ICollection(Of Occupation)
    Public Overridable Property OfficialDocumentTypes() As ICollection(Of OfficialDocumentType)
    Public Overridable Property OvertimeTypes() As ICollection(Of OvertimeType)
    ''' <summary>
    ''' Holds the site's PropertyAllowance rules, each of which carries its own set of
    ''' PropertyAllowanceExclusion records.
    ''' </summary>
    Public Overridable Property PropertyAllowances() As ICollection(Of PropertyAllowance)
    Public Overridable Property PropertyDeductions() As ICollection(Of PropertyDeduction)
    Public Overridable Property RecognitionReasons() As ICollection(Of RecognitionReason)
    Public Overridable Property SchoolTypes() As ICollection(Of SchoolType)
    Public Overridable Property Sponsers() As ICollection(Of Sponser)
    Public Overridable Property TerminationReasons() As ICollection(Of TerminationReason)
    Public Overridable Property TicketClasses() As ICollection(Of TicketClass)
    Public Overridable Property TicketSectors() As ICollection(Of TicketSector)
    Public Overridable Property TRCostItems() As ICollection(Of TRCostItem)
    Public Overridable Property TRCourseBudgets() As ICollection(Of TRCourseBudget)
    Public Overridable Property TRCourses() As ICollection(Of TRCours)
    Public Overridable Property TRCourseStates() As ICollection(Of TRCourseState)
    Public Overridable Property TRInstitutes() As ICollection(Of TRInstitute)
    Public Overridable Property TROverallEvaluations() As ICollection(Of TROverallEvaluation)
    Public Overridable Property TRPropertyTrainingNeeds() As ICollection(Of TRPropertyTrainingNeed)
    Public Overridable Property TRSubjects() As ICollection(Of TRSubject)
    Public Overridable Property TRTutors() As ICollection(Of TRTutor)
    Public Overridable Property VacationTypes() As ICollection(Of VacationType)
    Public Overridable Property WarningReasons() As ICollection(Of WarningReason)
    Public Overridable Property WarningTypes() As ICollection(Of WarningType)
    Public Overridable Property WFRequestTypeRuleSignatures() As ICollection(Of WFRequestTypeRuleSignature)
    Public Overridable Property WorkPermits() As ICollection(Of WorkPermit)
    Public Overridable Property WFRequesterRules() As ICollection(Of WFRequesterRule)
    Public Overridable Property WFRequesterRules1() As ICollection(Of WFRequesterRule)
    Public Overridable Property PayrollMonths() As ICollection(Of PayrollMonth)
    Public Overridable Property DiscrepancyRules() As ICollection(Of DiscrepancyRule)
    Public Overridable Property ExtraHoursRules() As ICollection(Of ExtraHoursRule)
    ''' <summary>
    ''' From here the single per-site setup references, such as AttendanceSetup and MainSetup, and
    ''' PayrollSetup and the other setup references further down, get no value in the constructor
    ''' and read as Nothing until assigned.
    ''' </summary>
    Public Overridable Property AttendanceSetup() As AttendanceSetup
    Public Overridable Property BonusSalarySetup() As BonusSalarySetup
    Public Overridable Property HRSetup() As HRSetup
    Public Overridable Property IndemnitySetup() As IndemnitySetup
    ''' <summary>
    ''' PayrollMonth.MainSetup returns this value directly, so a pay month's MainSetup is Nothing
    ''' whenever this is.
    ''' </summary>
    Public Overridable Property MainSetup() As MainSetup
    Public Overridable Property MealSetup() As MealSetup
    Public Overridable Property MedicalInsuranceSetup() As MedicalInsuranceSetup
    Public Overridable Property OvertimeSetup() As OvertimeSetup
    Public Overridable Property PropertyPreference() As PropertyPreference
    Public Overridable Property ReportSetup() As ReportSetup
    Public Overridable Property ServiceChargeSetup() As ServiceChargeSetup
    Public Overridable Property TicketSetup() As TicketSetup
    Public Overridable Property WFSetup() As WFSetup
    Public Overridable Property PropertyWeekendDays() As ICollection(Of PropertyWeekendDay)
    Public Overridable Property MIClasses() As ICollection(Of MIClass)
    Public Overridable Property SCPointRules() As ICollection(Of SCPointRule)
    Public Overridable Property UserProperties() As ICollection(Of UserProperty)
    Public Overridable Property LoanTypes() As ICollection(Of LoanType)
    Public Overridable Property PayrollSetup() As PayrollSetup
    Public Overridable Property PermissionGroups() As ICollection(Of PermissionGroup)
    Public Overridable Property IncomeTaxFamilyExemptions() As ICollection(Of IncomeTaxFamilyExemption)
    Public Overridable Property IncomeTaxPersonalExemptions() As ICollection(Of IncomeTaxPersonalExemption)
    Public Overridable Property IncomeTaxSalaryExemptions() As ICollection(Of IncomeTaxSalaryExemption)
    Public Overridable Property IncomeTaxSlices() As ICollection(Of IncomeTaxSlice)
    Public Overridable Property IncomeTaxSpecialExemptions() As ICollection(Of IncomeTaxSpecialExemption)
    Public Overridable Property IncomeTaxSetup() As IncomeTaxSetup
    Public Overridable Property BOAllowanceMappings() As ICollection(Of BOAllowanceMapping)
    Public Overridable Property BODeductionMappings() As ICollection(Of BODeductionMapping)
    Public Overridable Property BODueSalaryMappings() As ICollection(Of BODueSalaryMapping)
    Public Overridable Property BOIndemnityMappings() As ICollection(Of BOIndemnityMapping)
    Public Overridable Property BOSetup() As BOSetup
    Public Overridable Property BOStatisticMappings() As ICollection(Of BOStatisticMapping)
    Public Overridable Property BOTicketMappings() As ICollection(Of BOTicketMapping)
    Public Overridable Property BOVacationTypeMappings() As ICollection(Of BOVacationTypeMapping)
    ''' <summary>
    ''' Holds PropertyCurrency rows, each carrying a Double ExchangeRate and a DefaultExchangeRate
    ''' flag for one currency.
    ''' </summary>
    Public Overridable Property PropertyCurrencies() As ICollection(Of PropertyCurrency)
    Public Overridable Property ScouterSetup() As ScouterSetup
    Public Overridable Property TKLocationProperties() As ICollection(Of TKLocationProperty)
    ''' <summary>
    ''' Country, like the setup references, is not set by the constructor.
    ''' </summary>
    Public Overridable Property Country() As Country
    Public Overridable Property SocialSecurityExemptions() As ICollection(Of SocialSecurityExemption)
    Public Overridable Property TKShifts() As ICollection(Of TKShift)
    Public Overridable Property BankBranches() As ICollection(Of BankBranch)
    Public Overridable Property Banks() As ICollection(Of Bank)
    Public Overridable Property ContractTypes() As ICollection(Of ContractType)
    Public Overridable Property Funds() As ICollection(Of Fund)
    Public Overridable Property Users() As ICollection(Of User)
    Public Overridable Property SocialSecuritySetup() As SocialSecuritySetup
    Public Overridable Property SSShareRules() As ICollection(Of SSShareRule)
    Public Overridable Property SSShareTypes() As ICollection(Of SSShareType)
    Public Overridable Property PublicHolidays() As ICollection(Of PublicHoliday)
    Public Overridable Property WFEmailTemplateRules() As ICollection(Of WFEmailTemplateRule)
    Public Overridable Property WFEmailTemplates() As ICollection(Of WFEmailTemplate)
    Public Overridable Property EmployeeProperties() As ICollection(Of EmployeeProperty)
    Public Overridable Property EventRuleNotifications() As ICollection(Of EventRuleNotification)
    Public Overridable Property EventRules() As ICollection(Of EventRule)
    Public Overridable Property Events() As ICollection(Of [Event])
    Public Overridable Property EventTypes() As ICollection(Of EventType)
    Public Overridable Property TKErrorLogs() As ICollection(Of TKErrorLog)
    Public Overridable Property AdminUnitLevels() As ICollection(Of AdminUnitLevel)
    Public Overridable Property BOTCodeSetups() As ICollection(Of BOTCodeSetup)
    Public Overridable Property BOVoucherTypeSetups() As ICollection(Of BOVoucherTypeSetup)
    Public Overridable Property ReportSignatures() As ICollection(Of ReportSignature)
    Public Overridable Property ReportSignatures_SignaturePropertyCode() As ICollection(Of ReportSignature)
    Public Overridable Property WFNotificationRules() As ICollection(Of WFNotificationRule)
    Public Overridable Property WFNotificationRules_RecipientPropertyCode() As ICollection(Of WFNotificationRule)
    Public Overridable Property Roles() As ICollection(Of Role)

    ''' <summary>
    ''' The site code, read from PropertyCode.
    ''' </summary>
    Public ReadOnly Property Code As String
        Get
            Return PropertyCode
        End Get
    End Property
    ''' <summary>
    ''' Declared after Code and, like the other single references, left Nothing by the constructor;
    ''' ClusterCode is not updated from it here.
    ''' </summary>
    Public Overridable Property Cluster As Cluster
End Class
End Namespace
