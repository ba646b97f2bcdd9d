' Holds one employee row: scalar columns such as codes, names, dates, amounts and flags, plus
' references and collections that link it to other records, and a few computed members that read
' across them. The constructor sets the name parts to empty strings and sets the Boolean and
' numeric defaults. It also gives each collection property its own empty HashSet, so the
' collection queries work on a new instance without a null check. LastCareerTermination,
' HasTerminationCalculation and MonthlyPayroll query the CareerTerminations and MonthlyPayrolls
' sets. DefaultOffDay1 and DefaultOffDay2 take a day from the employee's own OffDay columns or,
' when those are empty, from TKShift, and EligibleForOffDays builds on DefaultOffDay1. The other
' read-only members mostly expose existing columns under other names, with UnitCode walking
' UnitOccupation to its AdminUnit.
Namespace Bayan.Entities
''' <summary>
''' Derived members compute their result on each read and cache nothing, so they reflect whatever
''' the underlying columns and collections hold at that moment.
''' </summary>
Public Class Employee
    ''' <summary>
    ''' Runs before any caller sets values, so these are the values a new, unsaved employee starts
    ''' with. Scalar properties not assigned here keep the language defaults: Nothing for strings
    ''' and nullables, False for Booleans, zero for numbers, and the minimum Date for plain Date
    ''' columns.
    ''' </summary>
    Public Sub New()
        ' Only the four name parts and their alternates start as empty strings. EmployeeFullName,
        ' EmployeeShortName, the standard names and their alternates are not set here and stay
        ' Nothing, so FullName and Name return Nothing until a caller fills EmployeeFullName.
        Me.EmployeeName1 = ""
        Me.EmployeeName2 = ""
        Me.EmployeeName3 = ""
        Me.EmployeeName4 = ""
        Me.EmployeeName1Alternate = ""
        Me.EmployeeName2Alternate = ""
        Me.EmployeeName3Alternate = ""
        Me.EmployeeName4Alternate = ""
        Me.Archived = False
        Me.FixedSCAmount = False
        ' SCPoints is a plain Decimal and starts at zero, while the related SCAmount is nullable
        ' and is left as Nothing; FixedSCAmount starts False.
        Me.SCPoints = 0
        Me.MIMember = False
        Me.LifeInsurance = False
        Me.TicketEntitlement = False
        Me.SSMember = False
        Me.SSReturn = False
        ' DeductIncomeTax is one of three flags that default to True, together with
        ' EligibleForBonus and AttendanceRecord; every other Boolean assigned in this constructor
        ' starts False.
        Me.DeductIncomeTax = True
        Me.ReturnIncomeTax = False
        Me.MedicalCheckupRequired = False
        Me.CompanyMobile = False
        Me.GuestContact = False
        Me.Foreigner = False
        Me.EligibleForBonus = True
        Me.AttendanceRecord = True
        Me.Evaluated = False
        Me.DICover = False
        Me.OICover = False
        Me.FixedIncomeTax = False
        Me.EligibleForIndemnity = False
        Me.Student = False
        ' OffDaysPerMonth is Nullable(Of Integer) but starts at 0 rather than Nothing. OffDay1 and
        ' OffDay2 are left Nothing, so on a new employee DefaultOffDay1 and DefaultOffDay2 fall
        ' back to the shift's values.
        Me.OffDaysPerMonth = 0
        Me.ExcludeFromAttendanceSheet = False
        ' Like OffDaysPerMonth, this nullable Decimal starts at zero, so code reading it on a new
        ' instance sees 0 rather than Nothing.
        Me.IndemnityPreviousUnpaidDays = 0
        Me.OnVacation = False
        Me.PreviousIndemnityNotPaid = False
        Me.CorporateStartDateAffectsIndemnitySlicesOnly = False
        Me.EligibleForOvertime = False
        Me.PasswordBlocked = False
        Me.PasswordNeverExpires = False
        Me.PasswordExpired = False
        Me.IsAuthorizedEmployee = False
        ' Each collection property gets its own empty HashSet here. Because of this,
        ' LastCareerTermination, HasTerminationCalculation and MonthlyPayroll can run their LINQ
        ' queries on a new employee and return Nothing or False instead of failing on a null
        ' collection.
        Me.BOErrorLogs = New HashSet(Of BOErrorLog)
        Me.CareerTerminations = New HashSet(Of CareerTermination)
        Me.EmployeeAllowances = New HashSet(Of EmployeeAllowance)
        Me.EmployeeCheckLists = New HashSet(Of EmployeeCheckList)
        Me.EmployeeCustodies = New HashSet(Of EmployeeCustody)
        Me.EmployeeDeductions = New HashSet(Of EmployeeDeduction)
        Me.EmployeeDependants = New HashSet(Of EmployeeDependant)
        Me.EmployeeLanguages = New HashSet(Of EmployeeLanguage)
        Me.EmployeePrevJobs = New HashSet(Of EmployeePrevJob)
        Me.EmployeeTickets = New HashSet(Of EmployeeTicket)
        Me.EmployeeVacationBalances = New HashSet(Of EmployeeVacationBalance)
        Me.EmployeeVacationEntitlements = New HashSet(Of EmployeeVacationEntitlement)
        Me.EmployeeVacations = New HashSet(Of EmployeeVacation)
        Me.FundExclusions = New HashSet(Of FundExclusion)
        Me.MessagesLogs = New HashSet(Of MessagesLog)
        Me.MonthlyLeaves = New HashSet(Of MonthlyLeaf)
        Me.MonthlyPayrolls = New HashSet(Of MonthlyPayroll)
        Me.PropertyAllowanceExclusions = New HashSet(Of PropertyAllowanceExclusion)
        Me.TKEmployeeMeals = New HashSet(Of TKEmployeeMeal)
        Me.TREmployeeTrainingNeeds = New HashSet(Of TREmployeeTrainingNeed)
        Me.WFRequests = New HashSet(Of WFRequest)
        ' WFRequests, WFRequests_RequestedByNumber and WFRequests_StateChangedBy each get a
        ' separate set of WFRequest, so adding a request to one does not place it in the others.
        ' The same holds for the numbered pairs such as WFRequestEvents and WFRequestEvents1 or
        ' EmployeeWarnings and EmployeeWarnings1.
        Me.WFRequests_RequestedByNumber = New HashSet(Of WFRequest)
        Me.WFRequestSignatures = New HashSet(Of WFRequestSignature)
        Me.WFRequestSignatureCandidates = New HashSet(Of WFRequestSignatureCandidate)
        Me.WFRequestCurrentSignees = New HashSet(Of WFRequestCurrentSignee)
        Me.AdminUnits_UnitHeadNumber = New HashSet(Of AdminUnit)
        Me.TREmployeeCourses = New HashSet(Of TREmployeeCours)
        Me.Properties = New HashSet(Of [Property])
        Me.WFRequests_StateChangedBy = New HashSet(Of WFRequest)
        ' WFForwardedEmployees holds instances of this same class, with the single-valued
        ' WFForwardTo on the other side. Nothing in this class keeps the two sides in step.
        Me.WFForwardedEmployees = New HashSet(Of Employee)
        Me.EmployeeOfficialDocuments = New HashSet(Of EmployeeOfficialDocument)
        Me.EmployeeMovements = New HashSet(Of EmployeeMovement)
        Me.TKRecords = New HashSet(Of TKRecord)
        Me.TKDailySheets = New HashSet(Of TKDailySheet)
        Me.MonthlyLatencies = New HashSet(Of MonthlyLatency)
        Me.WFRequestEvents = New HashSet(Of WFRequestEvent)
        Me.WFRequestEvents1 = New HashSet(Of WFRequestEvent)
        Me.EmployeesArrays = New HashSet(Of EmployeesArray)
        Me.EmployeeTicketBalances = New HashSet(Of EmployeeTicketBalance)
        Me.Loans = New HashSet(Of Loan)
        Me.EmployeePrepayments = New HashSet(Of EmployeePrepayment)
        Me.EmployeeSuspensions = New HashSet(Of EmployeeSuspension)
        Me.EmployeeWarnings = New HashSet(Of EmployeeWarning)
        Me.EmployeeWarnings1 = New HashSet(Of EmployeeWarning)
        Me.EmployeeRecognitions = New HashSet(Of EmployeeRecognition)
        Me.EmployeeRecognitions1 = New HashSet(Of EmployeeRecognition)
        Me.Users = New HashSet(Of User)
        Me.EmployeeIncomeTaxSpecialExemptions = New HashSet(Of EmployeeIncomeTaxSpecialExemption)
        Me.EmployeeBanks = New HashSet(Of EmployeeBank)
        Me.BOAllowanceMappings = New HashSet(Of BOAllowanceMapping)
        Me.BODeductionMappings = New HashSet(Of BODeductionMapping)
        Me.BODueSalaryMappings = New HashSet(Of BODueSalaryMapping)
        Me.BOIndemnityMappings = New HashSet(Of BOIndemnityMapping)
        Me.BOStatisticMappings = New HashSet(Of BOStatisticMapping)
        Me.BOTicketMappings = New HashSet(Of BOTicketMapping)
        Me.BOVacationTypeMappings = New HashSet(Of BOVacationTypeMapping)
        Me.TKDeviceEmployees = New HashSet(Of TKDeviceEmployee)
        Me.EmployeeNationalities = New HashSet(Of EmployeeNationality)
        Me.EmployeeDegrees = New HashSet(Of EmployeeDegree)
        Me.Overtimes = New HashSet(Of Overtime)
        Me.EmployeePasswords = New HashSet(Of EmployeePassword)
        Me.EmployeeProperties = New HashSet(Of EmployeeProperty)
        Me.EmployeeSystemSettings = New HashSet(Of EmployeeSystemSetting)
        Me.Events = New HashSet(Of [Event])
        Me.PayrollLogs = New HashSet(Of PayrollLog)
        Me.PayrollLogEmployees = New HashSet(Of PayrollLogEmployee)
        Me.PayrollLogMessages = New HashSet(Of PayrollLogMessage)
        Me.TKErrorLogs = New HashSet(Of TKErrorLog)
        Me.EmployeeAdminUnits = New HashSet(Of EmployeeAdminUnit)
        Me.EmployeeEmployeeTypes = New HashSet(Of EmployeeEmployeeType)
        Me.EmployeeRoles = New HashSet(Of EmployeeRole)
        Me.BOVouchers1 = New HashSet(Of BOVoucher)
        Me.ReportSignatures = New HashSet(Of ReportSignature)
        Me.SystemCollectionEmployees = New HashSet(Of SystemCollectionEmployee)
        Me.WFEmployeeNotifications = New HashSet(Of WFEmployeeNotification)
        Me.EmployeeNotifications = New HashSet(Of EmployeeNotification)
    End Sub

    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    Public Property EmployeeNumber() As String
    Public Property EmployeeName1() As String
    Public Property EmployeeName2() As String
    Public Property EmployeeName3() As String
    Public Property EmployeeName4() As String
    ''' <summary>
    ''' EmployeeFullName is stored separately from the four name parts and is not rebuilt from them
    ''' anywhere in this class, so changing EmployeeName1 through EmployeeName4 leaves FullName and
    ''' Name unchanged.
    ''' </summary>
    Public Property EmployeeFullName() As String
    Public Property EmployeeShortName() As String
    Public Property EmployeeName1Alternate() As String
    Public Property EmployeeName2Alternate() As String
    Public Property EmployeeName3Alternate() As String
    Public Property EmployeeName4Alternate() As String
    Public Property EmployeeFullNameAlternate() As String
    Public Property EmployeeShortNameAlternate() As String
    Public Property EmployeeTypeCode() As String
    Public Property EmployeeStateCode() As String
    Public Property Archived() As Boolean
    Public Property OccupationCode() As String
    Public Property DefaultShiftCode() As String
    ''' <summary>
    ''' StartDate is a non-nullable Date and is not set in the constructor, so a new employee
    ''' reports the minimum Date value until one is assigned. CorporateStartDate, by contrast, is
    ''' nullable and stays Nothing.
    ''' </summary>
    Public Property StartDate() As Date
    Public Property CorporateStartDate() As Nullable(Of Date)
    Public Property GenderCode() As String
    Public Property MaritalStateCode() As String
    Public Property NationalityCode() As String
    Public Property ReligionCode() As String
    Public Property GradeCode() As String
    Public Property BloodTypeCode() As String
    Public Property HealthStateCode() As String
    Public Property HirePointCode() As String
    Public Property HireSourceCode() As String
    Public Property SalutationCode() As String
    Public Property FixedSCAmount() As Boolean
    Public Property SCAmount() As Nullable(Of Decimal)
    Public Property SCPoints() As Decimal
    Public Property CurrencyCode() As String
    Public Property StartBasicSalary() As Decimal
    Public Property CurrentBasicSalary() As Nullable(Of Decimal)
    Public Property MIMember() As Boolean
    Public Property MIClassCode() As String
    Public Property MIEmployeeShare() As Nullable(Of Decimal)
    Public Property MIEmployerShare() As Nullable(Of Decimal)
    Public Property MINumber() As String
    Public Property LifeInsurance() As Boolean
    Public Property LIPolicyNumber() As String
    Public Property TicketEntitlement() As Boolean
    Public Property SSMember() As Boolean
    Public Property SSNumber() As String
    Public Property SSEnrollmentDate() As Nullable(Of Date)
    Public Property SSSalary() As Nullable(Of Decimal)
    Public Property SSReturn() As Boolean
    Public Property SSEmployeeShare() As Nullable(Of Decimal)
    Public Property SSEmployerShare() As Nullable(Of Decimal)
    Public Property IncomeTaxNumber() As String
    Public Property DeductIncomeTax() As Boolean
    Public Property ReturnIncomeTax() As Boolean
    ''' <summary>
    ''' BirthDate is likewise a non-nullable Date left unset by the constructor, so it reads as the
    ''' minimum Date value until assigned.
    ''' </summary>
    Public Property BirthDate() As Date
    Public Property BirthPlace() As String
    Public Property City() As String
    Public Property Address() As String
    Public Property AddressAlternate() As String
    Public Property POBox() As String
    Public Property PostalCode() As String
    Public Property HomePhone() As String
    Public Property MobileNumber() As String
    Public Property Email() As String
    Public Property NationalNumber() As String
    Public Property LockerNumber() As String
    Public Property LockerCombination() As String
    Public Property MedicalCheckupRequired() As Boolean
    Public Property CompanyMobile() As Boolean
    Public Property CompanyMobileNumber() As String
    Public Property MotherName() As String
    Public Property OriginTown() As String
    Public Property GuestContact() As Boolean
    Public Property Foreigner() As Boolean
    Public Property EligibleForBonus() As Boolean
    Public Property AttendanceRecord() As Boolean
    Public Property TKNumber() As String
    Public Property TKNumber2() As String
    Public Property TKShortCode() As String
    Public Property EmployeePhoto() As Byte()
    Public Property LoginPassword() As String
    Public Property Evaluated() As Boolean
    Public Property EvaluationDate() As Nullable(Of Date)
    Public Property EvaluatedBy() As String
    Public Property EvaluationNotes() As String
    Public Property DICover() As Boolean
    Public Property OICover() As Boolean
    ''' <summary>
    ''' OffDay1 and OffDay2 are the per-employee values that DefaultOffDay1 and DefaultOffDay2
    ''' consult first. A value here outside 0 through 6 does not fall back to the shift; it makes
    ''' the derived day Nothing.
    ''' </summary>
    Public Property OffDay1() As Nullable(Of Integer)
    Public Property OffDay2() As Nullable(Of Integer)
    Public Property FixedIncomeTax() As Boolean
    Public Property FixedIncomeTaxAmount() As Nullable(Of Decimal)
    Public Property EligibleForIndemnity() As Boolean
    Public Property Student() As Boolean
    Public Property OffDaysPerMonth() As Nullable(Of Integer)
    Public Property ContractCode() As String
    Public Property ContractStartDate() As Nullable(Of Date)
    Public Property ContractEndDate() As Nullable(Of Date)
    Public Property ContractReference() As String
    Public Property ContractComments() As String
    Public Property LifeInsuranceCoverageAmount() As Nullable(Of Decimal)
    Public Property DailyMealsLimit() As Nullable(Of Integer)
    Public Property Remarks() As String
    Public Property TerminationDate() As Nullable(Of Date)
    Public Property EmployeeStandardName() As String
    Public Property EmployeeStandardNameAlternate() As String
    Public Property ExcludeFromAttendanceSheet() As Boolean
    Public Property TicketClassCode() As String
    Public Property TicketSectorCode() As String
    Public Property MonthsPerTicketEntitlement() As Nullable(Of Integer)
    Public Property CommonCode() As String
    Public Property MOLNumber() As String
    Public Property EmergencyContact() As String
    Public Property Signature() As Byte()
    Public Property BusinessEmail() As String
    Public Property SponserCode() As String
    Public Property WorkPermitCode() As String
    Public Property IndemnityStartDate() As Nullable(Of Date)
    Public Property HRRemarks() As String
    Public Property IndemnityPreviousUnpaidDays() As Nullable(Of Decimal)
    Public Property InterfaceCode() As String
    Public Property OnVacation() As Boolean
    Public Property PreviousIndemnityNotPaid() As Boolean
    Public Property CorporateStartDateAffectsIndemnitySlicesOnly() As Boolean
    Public Property GroupID() As Nullable(Of Integer)
    Public Property UnitID() As Nullable(Of Integer)
    Public Property PayrollUnitPropertyCode() As String
    ''' <summary>
    ''' PayrollUnitID is a non-nullable Integer, so it reads 0 when unset, whereas GroupID and
    ''' UnitID above it are nullable and read Nothing.
    ''' </summary>
    Public Property PayrollUnitID() As Integer
    Public Property ContractMaritalStateCode() As String
    Public Property LevelStartDate() As Nullable(Of Date)
    Public Property WFForwardToPropertyCode() As String
    Public Property WFForwardToEmployeeNumber() As String
    Public Property WFForwardStartDate() As Nullable(Of Date)
    Public Property WFForwardEndDate() As Nullable(Of Date)
    Public Property EligibleForOvertime() As Boolean
    Public Property WFDashboardSettings() As String
    Public Property EmployeeMenuRights() As String
    Public Property OvertimeCompensationMethodID() As Nullable(Of Integer)
    Public Property EmployeeFlags() As String
    Public Property DefaultLanguageCode() As String
    Public Property PasswordBlocked() As Boolean
    Public Property PasswordNeverExpires() As Boolean
    Public Property PasswordExpired() As Boolean
    Public Property PasswordRetriesCount() As Nullable(Of Integer)
    Public Property LastFailedLogin() As Nullable(Of Date)
    Public Property LastLoginDate() As Nullable(Of Date)
    Public Property IsAuthorizedEmployee() As Boolean
    Public Property SQLLoginName() As String
    Public Property PasswordLastChangeDate() As Nullable(Of Date)
    Public Property BOTCodeValue() As String
    ''' <summary>
    ''' The Overridable members from here down are references and collections to related records,
    ''' and a derived type can replace their accessors. This class itself reads only TKShift,
    ''' UnitOccupation, CareerTerminations and MonthlyPayrolls among them.
    ''' </summary>
    Public Overridable Property BoardMember() As BoardMember
    Public Overridable Property BOErrorLogs() As ICollection(Of BOErrorLog)
    Public Overridable Property CareerTerminations() As ICollection(Of CareerTermination)
    Public Overridable Property EmployeeAllowances() As ICollection(Of EmployeeAllowance)
    Public Overridable Property EmployeeCheckLists() As ICollection(Of EmployeeCheckList)
    Public Overridable Property EmployeeCustodies() As ICollection(Of EmployeeCustody)
    Public Overridable Property EmployeeDeductions() As ICollection(Of EmployeeDeduction)
    Public Overridable Property EmployeeDependants() As ICollection(Of EmployeeDependant)
    Public Overridable Property EmployeeLanguages() As ICollection(Of EmployeeLanguage)
    Public Overridable Property EmployeePrevJobs() As ICollection(Of EmployeePrevJob)
    Public Overridable Property EmployeeType() As EmployeeType
    Public Overridable Property HealthState() As HealthState
    Public Overridable Property HirePoint() As HirePoint
    Public Overridable Property HireSource() As HireSource
    Public Overridable Property Salutation() As Salutation
    Public Overridable Property Sponser() As Sponser
    Public Overridable Property TicketClass() As TicketClass
    Public Overridable Property TicketSector() As TicketSector
    Public Overridable Property WorkPermit() As WorkPermit
    Public Overridable Property EmployeeTickets() As ICollection(Of EmployeeTicket)
    Public Overridable Property EmployeeVacationBalances() As ICollection(Of EmployeeVacationBalance)
    Public Overridable Property EmployeeVacationEntitlements() As ICollection(Of EmployeeVacationEntitlement)
    Public Overridable Property EmployeeVacations() As ICollection(Of EmployeeVacation)
    Public Overridable Property FundExclusions() As ICollection(Of FundExclusion)
    Public Overridable Property MessagesLogs() As ICollection(Of MessagesLog)
    Public Overridable Property MonthlyLeaves() As ICollection(Of MonthlyLeaf)
    Public Overridable Property MonthlyPayrolls() As ICollection(Of MonthlyPayroll)
    Public Overridable Property PropertyAllowanceExclusions() As ICollection(Of PropertyAllowanceExclusion)
    Public Overridable Property TKEmployeeMeals() As ICollection(Of TKEmployeeMeal)
    Public Overridable Property TREmployeeTrainingNeeds() As ICollection(Of TREmployeeTrainingNeed)
    Public Overridable Property WFRequests() As ICollection(Of WFRequest)
    Public Overridable Property WFRequests_RequestedByNumber() As ICollection(Of WFRequest)
    Public Overridable Property WFRequestSignatures() As ICollection(Of WFRequestSignature)
    Public Overridable Property WFRequestSignatureCandidates() As ICollection(Of WFRequestSignatureCandidate)
    Public Overridable Property Religion() As Religion
    Public Overridable Property WFRequestCurrentSignees() As ICollection(Of WFRequestCurrentSignee)
    Public Overridable Property AdminUnits_UnitHeadNumber() As ICollection(Of AdminUnit)
    ''' <summary>
    ''' PayrollUnit and the AdminUnits_UnitHeadNumber collection both use AdminUnit but are separate
    ''' links. UnitCode reads neither of them and goes through UnitOccupation instead.
    ''' </summary>
    Public Overridable Property PayrollUnit() As AdminUnit
    Public Overridable Property TREmployeeCourses() As ICollection(Of TREmployeeCours)
    Public Overridable Property Properties() As ICollection(Of [Property])
    Public Overridable Property WFRequests_StateChangedBy() As ICollection(Of WFRequest)
    Public Overridable Property WFForwardedEmployees() As ICollection(Of Employee)
    Public Overridable Property WFForwardTo() As Employee
    Public Overridable Property EmployeeOfficialDocuments() As ICollection(Of EmployeeOfficialDocument)
    Public Overridable Property OccupationGrade() As OccupationGrade
    Public Overridable Property UnitOccupation() As UnitOccupation
    Public Overridable Property EmployeeMovements() As ICollection(Of EmployeeMovement)
    Public Overridable Property TKRecords() As ICollection(Of TKRecord)
    Public Overridable Property TKDailySheets() As ICollection(Of TKDailySheet)
    Public Overridable Property MonthlyLatencies() As ICollection(Of MonthlyLatency)
    Public Overridable Property WFRequestEvents() As ICollection(Of WFRequestEvent)
    Public Overridable Property WFRequestEvents1() As ICollection(Of WFRequestEvent)
    Public Overridable Property EmployeesArrays() As ICollection(Of EmployeesArray)
    Public Overridable Property MIClass() As MIClass
    Public Overridable Property EmployeeTicketBalances() As ICollection(Of EmployeeTicketBalance)
    Public Overridable Property Loans() As ICollection(Of Loan)
    Public Overridable Property PermissionGroup() As PermissionGroup
    Public Overridable Property EmployeePrepayments() As ICollection(Of EmployeePrepayment)
    Public Overridable Property EmployeeSuspensions() As ICollection(Of EmployeeSuspension)
    Public Overridable Property EmployeeWarnings() As ICollection(Of EmployeeWarning)
    Public Overridable Property EmployeeWarnings1() As ICollection(Of EmployeeWarning)
    Public Overridable Property EmployeeRecognitions() As ICollection(Of EmployeeRecognition)
    Public Overridable Property EmployeeRecognitions1() As ICollection(Of EmployeeRecognition)
    Public Overridable Property Users() As ICollection(Of User)
    Public Overridable Property EmployeeIncomeTaxSpecialExemptions() As ICollection(Of EmployeeIncomeTaxSpecialExemption)
    Public Overridable Property EmployeeBanks() As ICollection(Of EmployeeBank)
    Public Overridable Property BOAllowanceMappings() As ICollection(Of BOAllowanceMapping)
    Public Overridable Property BODeductionMappings() As ICollection(Of BODeductionMapping)
    Public Overridable Property BODueSalaryMappings() As ICollection(Of BODueSalaryMapping)
    Public Overridable Property BOIndemnityMappings() As ICollection(Of BOIndemnityMapping)
    Public Overridable Property BOStatisticMappings() As ICollection(Of BOStatisticMapping)
    Public Overridable Property BOTicketMappings() As ICollection(Of BOTicketMapping)
    Public Overridable Property BOVacationTypeMappings() As ICollection(Of BOVacationTypeMapping)
    Public Overridable Property TKDeviceEmployees() As ICollection(Of TKDeviceEmployee)
    Public Overridable Property BloodType() As BloodType
    Public Overridable Property Country() As Country
    Public Overridable Property Currency() As Currency
    Public Overridable Property EmployeeNationalities() As ICollection(Of EmployeeNationality)
    Public Overridable Property EmployeeState() As EmployeeState
    Public Overridable Property Gender() As Gender
    Public Overridable Property MaritalState() As MaritalState
    Public Overridable Property ContractMaritalState() As MaritalState
    Public Overridable Property OvertimeCompensationMethod() As OvertimeCompensationMethod
    Public Overridable Property ContractType() As ContractType
    ''' <summary>
    ''' DefaultOffDay1 and DefaultOffDay2 read through TKShift whenever the employee's own off-day
    ''' column is Nothing, so TKShift must be set in that case for those getters to return a result.
    ''' </summary>
    Public Overridable Property TKShift() As TKShift
    Public Overridable Property EmployeeDegrees() As ICollection(Of EmployeeDegree)
    Public Overridable Property Overtimes() As ICollection(Of Overtime)
    Public Overridable Property EmployeePasswords() As ICollection(Of EmployeePassword)
    Public Overridable Property EmployeeProperties() As ICollection(Of EmployeeProperty)
    Public Overridable Property SystemLanguage() As SystemLanguage
    Public Overridable Property EmployeeSystemSettings() As ICollection(Of EmployeeSystemSetting)
    Public Overridable Property Events() As ICollection(Of [Event])
    Public Overridable Property PayrollLogs() As ICollection(Of PayrollLog)
    Public Overridable Property PayrollLogEmployees() As ICollection(Of PayrollLogEmployee)
    Public Overridable Property PayrollLogMessages() As ICollection(Of PayrollLogMessage)
    Public Overridable Property TKErrorLogs() As ICollection(Of TKErrorLog)
    Public Overridable Property EmployeeAdminUnits() As ICollection(Of EmployeeAdminUnit)
    Public Overridable Property EmployeeEmployeeTypes() As ICollection(Of EmployeeEmployeeType)
    Public Overridable Property EmployeeRoles() As ICollection(Of EmployeeRole)
    Public Overridable Property BOVouchers1() As ICollection(Of BOVoucher)
    Public Overridable Property ReportSignatures() As ICollection(Of ReportSignature)
    Public Overridable Property SystemCollectionEmployees() As ICollection(Of SystemCollectionEmployee)
    Public Overridable Property WFEmployeeNotifications() As ICollection(Of WFEmployeeNotification)
    Public Overridable Property EmployeeNotifications() As ICollection(Of EmployeeNotification)

    ' à IS LAST CAREER TERMINATION à
    Public ReadOnly Property LastCareerTermination() As CareerTermination
        Get
            ' Keeps only terminations whose Reverted is False and takes the one with the latest
            ' MovementDate, or Nothing when none remain. For example, with two terminations where
            ' the later one is reverted, the earlier one is returned. When kept rows share the
            ' latest MovementDate, the sort preserves enumeration order, so whichever the set
            ' yields first wins.
            Return CareerTerminations.Where(Function(c) c.Reverted = False).OrderByDescending(Function(c) c.MovementDate).FirstOrDefault
        End Get
    End Property
    ' à END IS LAST CAREER TERMINATION à
    ' à HAS TERMINATION CALCULATION à
    Public Function HasTerminationCalculation(ByVal pmPayMonth As String) As Boolean
        ' The function name doubles as the return variable. Setting it to False first means every
        ' path that does not reach the Return True below ends the function with False.
        HasTerminationCalculation = False
        ' Only the first row whose PayMonth equals the argument, by Visual Basic string equality,
        ' is considered. Another row for the same month is ignored even if it would pass the test,
        ' and no row for the month gives Nothing.
        Dim mthPayroll As MonthlyPayroll = Me.MonthlyPayrolls.Where(Function(x) x.PayMonth = pmPayMonth).FirstOrDefault
        If Not mthPayroll Is Nothing Then
            ' Both flags must be True. A row that is Terminated but not yet Calculated, or
            ' Calculated without Terminated, leaves the result False.
            If mthPayroll.Terminated = True AndAlso mthPayroll.Calculated = True Then
                Return True
            End If
        End If
    End Function ' à END HAS TERMINATION CALCULATION à

#Region "Shifts"
    ''' <summary>
    ''' Resolves the first off day. The employee's own OffDay1 wins whenever it has a value;
    ''' otherwise TKShift.Offday1 is used, and either source is accepted only in the range 0 through
    ''' 6. For example, OffDay1 = Nothing with a shift Offday1 of 5 gives 5. OffDay1 = 7 gives
    ''' Nothing even if the shift holds 5, because an out-of-range own value does not fall back.
    ''' </summary>
    Public ReadOnly Property DefaultOffDay1() As Nullable(Of Integer)
        Get
            If OffDay1 Is Nothing Then
                With TKShift
                    ' The Is Nothing test comes first and OrElse short-circuits, so the range
                    ' comparisons run only on a shift value that is present.
                    If .Offday1 Is Nothing OrElse .Offday1 < 0 OrElse .Offday1 > 6 Then
                        Return Nothing
                    Else
                        Return .Offday1
                    End If
                End With
            Else
                ' Here OffDay1 is known to have a value, and the same 0 through 6 bounds apply as
                ' for the shift value.
                If OffDay1 < 0 OrElse OffDay1 > 6 Then
                    Return Nothing
                Else
                    Return OffDay1
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirrors DefaultOffDay1 for the second off day, using OffDay2 and TKShift.Offday2 with the
    ''' same precedence and the same 0 through 6 range. EligibleForOffDays does not read it.
    ''' </summary>
    Public ReadOnly Property DefaultOffDay2() As Nullable(Of Integer)
        Get
            If OffDay2 Is Nothing Then
                With TKShift
                    If .Offday2 Is Nothing OrElse .Offday2 < 0 OrElse .Offday2 > 6 Then
                        Return Nothing
                    Else
                        Return .Offday2
                    End If
                End With
            Else
                If OffDay2 < 0 OrElse OffDay2 > 6 Then
                    Return Nothing
                Else
                    Return OffDay2
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' True exactly when DefaultOffDay1 yields a value. That getter already returns only Nothing or
    ''' a number from 0 through 6, so the range tests here never reject anything and the result
    ''' reduces to a has-value check. The second off day plays no part.
    ''' </summary>
    Public ReadOnly Property EligibleForOffDays() As Boolean
        Get
            ' Each mention of DefaultOffDay1 runs its getter again, so the OffDay1 or shift lookup
            ' can happen up to three times per call.
            If DefaultOffDay1 Is Nothing OrElse DefaultOffDay1 < 0 OrElse DefaultOffDay1 > 6 Then Return False
            '_____Invalid shift_____
            Return True
        End Get
    End Property
#End Region ' end Shifts

    ''' <summary>
    ''' The full name, read from EmployeeFullName.
    ''' </summary>
    Public ReadOnly Property FullName As String
        Get
            Return EmployeeFullName
        End Get
    End Property
    ''' <summary>
    ''' The alternate full name, read from EmployeeFullNameAlternate.
    ''' </summary>
    Public ReadOnly Property FullNameAlternate As String
        Get
            Return EmployeeFullNameAlternate
        End Get
    End Property
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.Notifications.vb.
    Public Property PictureUrl As String
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.EmployeeHelpers.vb.
    Public Property EmployeeImageMimeType As String
    ''' <summary>
    ''' The employee's latest payroll line (by pay month), read where one payroll row per
    ''' employee is meant.
    ''' </summary>
    Public ReadOnly Property MonthlyPayroll As MonthlyPayroll
        Get
            ' Orders by PayMonth as text, descending, so "latest" means the greatest string. This
            ' matches chronology only when PayMonth values sort that way as text; year-first
            ' values such as 202403 and 202312, for example, would order correctly. An employee
            ' with no payroll rows gives Nothing.
            Return MonthlyPayrolls.OrderByDescending(Function(x) x.PayMonth).FirstOrDefault
        End Get
    End Property
    ''' <summary>
    ''' Values read under other names: the full name, the state code, the photo and the unit code.
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return EmployeeFullName
        End Get
    End Property
    ''' <summary>
    ''' Returns the raw EmployeeStateCode string, not the EmployeeState reference, so it has a value
    ''' even when that reference is not loaded.
    ''' </summary>
    Public ReadOnly Property State As String
        Get
            Return EmployeeStateCode
        End Get
    End Property
    ''' <summary>
    ''' Hands back the EmployeePhoto array itself, not a copy, so writing into the returned bytes
    ''' changes the stored photo. It is Nothing when no photo is set.
    ''' </summary>
    Public ReadOnly Property EmployeeImage As Byte()
        Get
            Return EmployeePhoto
        End Get
    End Property
    Public ReadOnly Property UnitCode As String
        Get
            ' Walks UnitOccupation to its AdminUnit and returns Nothing instead of throwing when
            ' either link is missing. OrElse stops before AdminUnit is read when UnitOccupation is
            ' Nothing.
            Return If(UnitOccupation Is Nothing OrElse UnitOccupation.AdminUnit Is Nothing, Nothing, UnitOccupation.AdminUnit.UnitCode)
        End Get
    End Property
    ' Read or written by 008_Raldano/src/Bayan/Business/TK/TK.ApprovedDailySheetSummationByShiftMode.vb.
    Public Property BranchName As String
    ''' <summary>
    ''' The current basic salary, read by the income tax calculation.
    ''' </summary>
    Public Function GetBasicSalaryAmount() As Decimal
        ' GetValueOrDefault turns a missing CurrentBasicSalary into 0, so an employee with no
        ' current salary yields 0 rather than falling back to StartBasicSalary.
        Return CurrentBasicSalary.GetValueOrDefault
    End Function
End Class
End Namespace
