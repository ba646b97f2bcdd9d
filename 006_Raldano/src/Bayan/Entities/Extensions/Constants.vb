' Gathers the fixed codes that the Bayan entities compare against. Integer enums cover workflow
' events, request and report kinds, payroll, attendance, employee and record states. String
' constants hold short letter codes and text keys for stored flags, types and fields. Nothing here
' holds state or runs code; each value is fixed when compiled. Many enums add alias members that
' share a value with an earlier member, and many string families reuse one letter for different
' meanings. A value therefore carries its meaning only together with the enum or constant family
' it came from.
Namespace Bayan.Entities.Extensions
''' <summary>
''' Every Const is implicitly Shared, so members are read as Constants.Name with no instance.
''' Constant values are copied into each compiled caller, so a caller built against an old value
''' keeps that value until it is rebuilt.
''' </summary>
Public Class Constants
    ''' <summary>
    ''' With no underlying type given, the enum is Integer. All values from 1 to 13 are set
    ''' explicitly. A variable left at its default holds 0, which names no member, so an unset event
    ''' type equals none of these.
    ''' </summary>
    Public Enum WFEventsTypes
        Submition = 1
        Approval = 2
        Declination = 3
        Posting = 4
        UnPosting = 5
        Closing = 6
        WithdrawRequest = 7
        ''' <summary>
        ''' Escalation is 9 and Forwarding is 8 even though they are declared in the other order.
        ''' The explicit numbers decide, so Enum.GetValues, which orders by value, yields Forwarding
        ''' before Escalation.
        ''' </summary>
        Escalation = 9
        Forwarding = 8
        Signalling = 10
        Extension = 11
        Discard = 12
        SendBack = 13
    End Enum
    ''' <summary>
    ''' The operation a movement carries out on the employee (EmployeeMovement.EmployeeMovementOperation).
    ''' </summary>
    Public Enum EmployeeMovementOperationEnum As Integer
        ''' <summary>
        ''' This is the only member, so any other integer cast to this enum is undefined. For
        ''' example, Enum.IsDefined is False for 2.
        ''' </summary>
        ChangeEmployeeServiceCharge = 1
    End Enum
    ''' <summary>
    ''' The transaction type of a credit voucher entry.
    ''' </summary>
    Public Const TransactionTypeCredit_Value As String = "C"
    ''' <summary>
    ''' Twelve categories are numbered 1 to 12 with no gaps, so a range check of 1 through 12 covers
    ''' every defined member and rejects the default 0.
    ''' </summary>
    Public Enum EventCategories As Integer
        Birthday = 1
        DocumentExpiry = 2
        EndOfProbation = 3
        SocialSecurityNotDeducted = 4
        MedicalInsurance = 5
        Age = 6
        ServiceYears = 7
        BalanceExceedingEntitlement = 8
        ScheduledTrainingCourse = 9
        PreEmploymentChecklist = 10
        FutureIncrease = 11
        PublicHoliday = 12
    End Enum
    Public Enum ExecutionTypes As Integer
        Periodic = 1
        OnTime = 2
    End Enum
    Public Enum WFRequestTypeImpacts
        NoImpact = 1
        HR = 2
        Payroll = 3
    End Enum
    Public Enum WFRequestTypeClosingAgents
        Posting = 1
        MonthClosure = 2
    End Enum
    ''' <summary>
    ''' Values run from 1 to 4. The month-days string codes further down use a different order, so a
    ''' number from one list cannot stand for the other.
    ''' </summary>
    Public Enum VacationCostModeEnum
        'AccToMonthCal' O.K
        Mode_MonthDays = 1
        'CalendarDays'
        Mode_365over12 = 2
        'AccToEntit
        Mode_Entitlement = 3
        'AccTo30day
        Mode_30_Day = 4
    End Enum
    ''' <summary>
    ''' None is 1, not 0, so a field of this type left at its default is no member at all rather
    ''' than None.
    ''' </summary>
    Public Enum BOPayrollVoucherDifferenceTypes As Integer
        None = 1
        AgainstEmployee = 2
        AgainstVacation = 3
        ''' <summary>
        ''' The answer of PayrollVoucherDifferenceExist: ZeroDecimal is None (no difference of 0.01 or
        ''' more), OneDecimal a difference of 0.01 or more against either view.
        ''' </summary>
        ZeroDecimal = None
        ''' <summary>
        ''' OneDecimal takes 4, the next number after AgainstVacation. Because ZeroDecimal and None
        ''' both hold 1, Enum.ToString on 1 may give either name, so tests must compare values, not
        ''' names.
        ''' </summary>
        OneDecimal = 4
    End Enum
    ''' <summary>
    ''' These are seven mapping families numbered 1 to 7. The record-type letter constants further
    ''' down are grouped under six of them: Allowance, Deduction, Indemnity, Statistics, Ticket and
    ''' VacationType. DueSalary has no record-type letters of its own.
    ''' </summary>
    Public Enum BOMappingTypes As Integer
        Allowance = 1
        Deduction = 2
        DueSalary = 3
        Indemnity = 4
        Statistics = 5
        Ticket = 6
        VacationType = 7
    End Enum
    ''' <summary>
    ''' The modes are numbered 1 to 10 with no gaps, and the alias EmployerDeduction adds a name but
    ''' no new value.
    ''' </summary>
    Public Enum BOVoucherMappingModes As Integer
        General = 1
        'General, Departmental'
        Allowance = 2
        'Allowance'
        Deduction = 3
        'Deduction'
        VacationType = 4
        'VacationType'
        DeductionEmployerShare = 5
        ''' <summary>
        ''' EmployerDeduction and DeductionEmployerShare are the same value, 5, so an equality test
        ''' written with either name also accepts the other.
        ''' </summary>
        EmployerDeduction = DeductionEmployerShare
        ''' <summary>
        ''' The modes below are passed by the voucher builders: AllowanceDefinition maps each allowance
        ''' row on its own; the other three map one rule per employee.
        ''' </summary>
        AllowanceDefinition = 6
        PayrollTransaction = 7
        PayrollDetailsByEmployeeMapping = 8
        OneToOneEmployeeMapping = 9
        ''' <summary>
        ''' The added-cost voucher (PR.AccrualVacationVoucher), mapped one rule per employee.
        ''' </summary>
        AddedCost = 10
    End Enum

    Public Enum WFRequestActorsTypes As Integer
        Requester = 1
        FirstSignees = 2
        NextSignees = 3
        PreviousSignees = 4
        LastSignees = 5
        Employee = 6
    End Enum
    ''' <summary>
    ''' Cash is 0, which is the default of any AllowanceTypes field or variable. An allowance whose
    ''' type was never set therefore reads as Cash, not as an invalid value.
    ''' </summary>
    Public Enum AllowanceTypes As Integer
        Cash = 0
        Inkind = 1
    End Enum
    ''' <summary>
    ''' Salary is 0, so a group value left unset is indistinguishable from Salary.
    ''' </summary>
    Public Enum PayrollCalculationDetailGroups As Integer
        Salary = 0
        Allowances = 1
        Deductions = 2

    End Enum
    Public Enum SplitVacationModesEnum As Integer
        ByCutOffPeriod = 1
        ByMonth = 2
    End Enum


    Public Enum IncomeTaxExemptionTypes As Integer
        AllowanceExemptions = 1
        DeductionExemptions = 2
        SalaryExemptions = 3
        PersonalExemptions = 4
        FamilyExemptions = 5
        SpecialExemptions = 6
    End Enum
    Public Enum TCodeSources As Integer
        AdminUnit = 1
        Occupation = 2
        Grade = 3
        EmployeeType = 4
        Employee = 5
    End Enum
    ''' <summary>
    ''' With no underlying type given, the enum is Integer. It starts at 0, so a TKErrors variable
    ''' never assigned looks the same as EmployeeHasNoProfileRecordDiscarded.
    ''' </summary>
    Public Enum TKErrors
        EmployeeHasNoProfileRecordDiscarded = 0
        UnclosedInRecord = 1
        InRecordConvertedToOut = 2
        OldInRecordDeleted = 3
        EmployeeHasNoInRecordOutRecordDiscarded = 4
        OutRecordLessThanInRecordRecordDiscarded = 5
        AccessDeniedForThisEmployee = 6
        EmployeeNotAllowedToSwipeIn = 7
        AutoClosedRecord = 8
        ''' <summary>
        ''' The names the attendance import uses, each the code of the message it logs.
        ''' </summary>
        OldInRecord = UnclosedInRecord
        EmployeeHasNoInRecord = EmployeeHasNoInRecordOutRecordDiscarded
        OutRecordLessThanInRecord = OutRecordLessThanInRecordRecordDiscarded
        InvalidDoubleSwipe = EmployeeNotAllowedToSwipeIn

    End Enum
    Public Enum DiscrepancyTypes As Integer
        LateArrival = 1
        EarlyDeparture = 2
        Skip = 3
        SubtractiveHours = 4
        EarlyArrival = 5
        LateDeparture = 6
        Extended = 7
        AddedHours = 8
    End Enum
    ''' <summary>
    ''' Views are numbered 1 to 18 with no gaps. The blank lines split them into runs of 3 to 5, 6
    ''' to 9, 10 to 13 and 14 to 18, but the numbers carry on across the breaks. A view added to any
    ''' run still needs an unused number, and 19 is the next free one.
    ''' </summary>
    Public Enum AttendenceSheetViewsEnum As Integer
        Schedule = 1
        Attendence = 2


        Arrivals = 3
        Departures = 4
        TotalLeaveHours = 5
        LateArrivals = 6
        Skips = 7
        EarlyDepartures = 8
        TotalSubtractiveHours = 9


        EarlyArrivals = 10
        ExtendedHours = 11
        LateDepartures = 12
        TotalExtraHours = 13

        OverTime = 14
        PreShift = 15
        PostShift = 16
        CreditVacation = 17
        Vacations = 18
    End Enum

    ''' <summary>
    ''' Numbers run from 1 to 14 and then jump to 100 for the custom request, so 15 to 99 name no
    ''' member. These request numbers differ from the ReportType numbers of similarly named reports.
    ''' For example, a vacation request is 1 here but ReportType.VacationRequest is 143, so the two
    ''' enums cannot be cast into each other.
    ''' </summary>
    Public Enum RequestTypesEnum As Integer
        VacationRequest = 1
        StatusChangeRequest = 2
        WarningRequest = 3
        RecognitionRequest = 4
        JobRequisitionRequest = 5
        TerminationRequest = 6
        LoanRequest = 7
        PublicHolidaysRequest = 8
        SalaryAdvanceRequest = 9
        SalaryTransferRequest = 10
        ChangePersonalInformationsRequest = 11
        OverTimeRequest = 12
        TicketRequest = 13
        NewHire = 14
        CustomRerquest = 100
        ' Names the reports (002) use for two of the values above.
        CustomRequest = CustomRerquest
        ''' <summary>
        ''' This equals PublicHolidaysRequest (8). Visual Basic matches names without regard to
        ''' case, so any casing of this name resolves to the same member.
        ''' </summary>
        daytouryrequest = PublicHolidaysRequest
    End Enum
    ''' <summary>
    ''' This enum uses the same numbers 1 to 11, in the same order, as MovmentTypesEnum,
    ''' MovementTypes and the MovementType_ Integer constants below. A value converts between them
    ''' through its Integer, so the four lists must change together. Otherwise a converted value
    ''' would name a different movement.
    ''' </summary>
    Public Enum MovementTypeEnum As Integer
        SalaryChange = 1
        AdminUnitChange = 2
        OccupationChange = 3
        GradeChange = 4
        EmployeeTypeChange = 5
        AllowanceChange = 6
        ContractMaritalStateChange = 7
        TicketEntitlementChange = 8
        BonusEligibilityChange = 9
        ServiceChargeChange = 10
        OvertimeEligibilityChange = 11
    End Enum

    ''' <summary>
    ''' These are allowance source codes. "A" covers profile and property together and "ALL" covers
    ''' every mode. They are distinct strings, so a test for "A" never matches "ALL".
    ''' </summary>
    Public Const ProfileAllowances As String = "E"
    Public Const PropertyAllowances As String = "P"
    Public Const ProfileAndPropertyAllowances = "A"
    Public Const AllAllowanceModes = "ALL"

    ''' <summary>
    ''' These three-letter keys mark what an allowance affects. "OVT" and "IND" are also the values
    ''' of SignificantAllowance_Overtime and SignificantAllowance_Indemnity, so a bare value does
    ''' not show which of the two sets it belongs to.
    ''' </summary>
    Public Const AllowancesAffectsOvertime = "OVT"
    Public Const AllowancesAffectVacationPayment = "VAC"
    Public Const AllowancesAffectsIndemnity = "IND"
    Public Const AllowancesIncludedInSS = "ISS"

    ''' <summary>
    ''' Month-day modes are the digit strings "1" to "4", so they compare as strings, not numbers.
    ''' Converted with CInt they do not line up with VacationCostModeEnum. For example, the
    ''' 365-over-12 mode is "3" here but 2 there, and the 30-day mode is "2" here but 4 there.
    ''' </summary>
    Public Const MonthDaysMode_Calendar As String = "1"
    Public Const MonthDaysMode_30Days As String = "2"
    Public Const MonthDaysMode_365Over12 = "3"
    Public Const MonthDaysMode_WorkingDaysMonth As String = "4"

    ''' <summary>
    ''' These single-letter employee states have no link to the integers of EmployeeStateEnum. A
    ''' current employee is "C" here but 2 (CurrentEmployee) there.
    ''' </summary>
    Public Const EmployeeState_Current As String = "C"
    Public Const EmployeeState_Terminitated As String = "T"
    Public Const EmployeeState_Recruited As String = "R"



    ''' <summary>
    ''' There are fourteen vacation adjustment flags, each a different single letter, so a flag
    ''' picks out exactly one kind within this set.
    ''' </summary>
    Public Const AdjustmentFlags_LeaveConversion As String = "L"
    Public Const AdjustmentFlags_RegularVacation As String = "N"
    Public Const AdjustmentFlags_StartingBalance As String = "S"
    Public Const AdjustmentFlags_AnnualAutoCreditBalanceClosure As String = "Z"
    Public Const AdjustmentFlags_YearlyEntitlement As String = "Y"
    Public Const AdjustmentFlags_AutoCredit As String = "C"
    Public Const AdjustmentFlags_AdjustmentVacation As String = "A"
    Public Const AdjustmentFlags_Credit As String = "D"
    Public Const AdjustmentFlags_MonthDaysAdjustment As String = "M"
    Public Const AdjustmentFlags_TerminationBalance As String = "R"
    Public Const AdjustmentFlags_RehireBalanceClosure As String = "H"
    Public Const AdjustmentFlags_OverTime As String = "T"
    Public Const AdjustmentFlags_AccrualPayments As String = "P"
    Public Const AdjustmentFlags_SubtractiveHours As String = "U"

    ''' <summary>
    ''' Ticket flags reuse N, S, C and A, the same letters the vacation adjustment flags use for
    ''' regular, starting balance, auto credit and adjustment. The same letter therefore has the
    ''' parallel meaning in both sets.
    ''' </summary>
    Public Const TicketAdjustmentFlags_Regular As String = "N"
    Public Const TicketAdjustmentFlags_StartingBalance As String = "S"
    Public Const TicketAdjustmentFlags_AutoCredit As String = "C"
    Public Const TicketAdjustmentFlags_Adjustment As String = "A"

    ''' <summary>
    ''' "E" and "R" tell the two shares apart. "E" is also the profile allowance code, so the
    ''' meaning depends on which set the letter came from.
    ''' </summary>
    Public Const EmployeeShare As String = "E"
    Public Const EmployerShare As String = "R"

    Public Const TicketAgeGroup_Adult As String = "A"
    Public Const TicketAgeGroup_Child As String = "C"
    Public Const TicketAgeGroup_Infant As String = "I"

    ''' <summary>
    ''' These are three-letter language codes. SystemDefaultLanguageCode and
    ''' SystemAlternateLanguageCode further down hold the same "ENG" and "ARA".
    ''' </summary>
    Public Const Language_SYS As String = "SYS"
    Public Const Language_ARA As String = "ARA"
    Public Const Language_FRA As String = "FRA"
    Public Const Language_ENG As String = "ENG"

    ''' <summary>
    ''' There are nine request states, each a different single letter. The letter does not always
    ''' match the name: draft is "F" and discarded is "X".
    ''' </summary>
    Public Const RequestState_Signaled As String = "S"
    Public Const RequestState_Approved As String = "A"
    Public Const RequestState_Declined As String = "D"
    Public Const RequestState_InProcess As String = "I"
    Public Const RequestState_Draft As String = "F"
    Public Const RequestState_Returned As String = "R"
    Public Const RequestState_Posted As String = "P"
    Public Const RequestState_Discarde As String = "X"
    Public Const RequestState_Closed As String = "C"


    ''' <summary>
    ''' The letters E, G and S recur as EmployeeRequests, GeneralRequests and SupervisorRequests,
    ''' and again as the WFRequestCategories_ constants. Values from any of the three sets therefore
    ''' compare equal.
    ''' </summary>
    Public Const RequestCat_Employee As String = "E"
    Public Const RequestCat_General As String = "G"
    Public Const RequestCat_Supervisor As String = "S"
    ''' <summary>
    ''' There are nine dependant types, each a different single letter. Son takes "S", so Sister is
    ''' "T".
    ''' </summary>
    Public Const DependantType_Brother As String = "B"
    Public Const DependantType_Daughter As String = "D"
    Public Const DependantType_Father As String = "F"
    Public Const DependantType_Husband As String = "H"
    Public Const DependantType_Mother As String = "M"

    Public Const DependantType_Others As String = "O"
    Public Const DependantType_Son As String = "S"
    Public Const DependantType_Sister As String = "T"
    Public Const DependantType_Wife As String = "W"

    ''' <summary>
    ''' These four interface kinds are single letters, distinct from the InterfaceLineType_ letters
    ''' further down that mark header, data and footer lines.
    ''' </summary>
    Public Const InterfaceType_Bank As String = "B"
    Public Const InterfaceType_AttendanceData As String = "A"
    Public Const InterfaceType_EmployeeProfile As String = "E"
    Public Const InterfaceType_Voucher As String = "V"

    ''' <summary>
    ''' These letters overlap with other sets. "M" is male here, married in MaritalStates_ and
    ''' monthly in PaymentDuration_, so a stored letter has meaning only within its own set.
    ''' </summary>
    Public Const Gender_Male As String = "M"
    Public Const Gender_Female As String = "F"
    Public Const PaymentDuration_Monthly As String = "M"
    Public Const PaymentDuration_Daily As String = "D"
    Public Const PaymentDuration_Hourly As String = "H"
    ''' <summary>
    ''' Record-type letters are scoped to a mapping family. "P" is the in-kind AP record for
    ''' allowances, the AP revenues record for deductions, and the paid-vacation record for vacation
    ''' types. "X" marks an expense record in five families, but the issued-ticket expense is "D".
    ''' </summary>
    Public Const BOAllowanceMappingRecordType_Cash As String = "C"
    Public Const BOAllowanceMappingRecordType_InKind_AP As String = "P"
    Public Const BOAllowanceMappingRecordType_InKind_Expense As String = "X"
    Public Const BODeductionMappingRecordType_AP_Revenues As String = "P"
    Public Const BODeductionMappingRecordType_EmployerShare_AP As String = "E"
    Public Const BODeductionMappingRecordType_EmployerShare_Expense As String = "X"
    Public Const BOIndemnityMappingRecordType_AP As String = "A"
    Public Const BOIndemnityMappingRecordType_Expense As String = "X"
    ''' <summary>
    ''' The statistics letters "C" and "W" are also the values of VoucherType_HeadCount and
    ''' VoucherType_WorkingHours.
    ''' </summary>
    Public Const BOStatisticsMappingRecordType_HeadCount As String = "C"
    Public Const BOStatisticsMappingRecordType_WorkingHours As String = "W"
    Public Const BOTicketMappingRecordType_TicketAccrual_AP As String = "A"
    Public Const BOTicketMappingRecordType_TicketAccrual_Expense As String = "X"
    Public Const BOTicketMappingRecordType_IssuedTicket_AP As String = "C"
    Public Const BOTicketMappingRecordType_IssuedTicket_Expense As String = "D"
    Public Const BOVacationTypeMappingRecordType_PaidVacations As String = "P"
    Public Const BOVacationTypeMappingRecordType_VacationAccrual_AP As String = "E"
    Public Const BOVacationTypeMappingRecordType_VacationAccrual_Expense As String = "X"

    ''' <summary>
    ''' These are plain Integer counterparts of MovementTypeEnum, so they can be compared with an
    ''' Integer without a cast.
    ''' </summary>
    Public Const MovementType_SalaryChange As Integer = 1
    Public Const MovementType_AdminUnitChange As Integer = 2
    Public Const MovementType_OccupationChange As Integer = 3
    Public Const MovementType_GradeChange As Integer = 4
    Public Const MovementType_EmployeeTypeChange As Integer = 5
    Public Const MovementType_AllowanceChange As Integer = 6
    Public Const MovementType_ContractMaritalStateChange As Integer = 7
    Public Const MovementType_TicketEntitlementChange As Integer = 8

    Public Const MovementType_BonusEligibilityChange As Integer = 9
    Public Const MovementType_ServiceChargeChange As Integer = 10
    Public Const MovementType_OvertimeEligibilityChange As Integer = 11

    Public Const MaritalStates_Married As String = "M"
    Public Const MaritalStates_Single As String = "S"

    Public Const OvertimeType_Exceptional As String = "E"
    Public Const OvertimeType_Holiday As String = "H"
    Public Const OvertimeType_Normal As String = "N"


    Public Const EmployeeNumberSize As Integer = 6

    'General Constants
    Public Const Flag_Rights_Length As Integer = 999
    Public Const Menu_Rights_Length As Integer = 999

    Public Const Module_Setup As String = "Setup"
    Public Const Module_HumanResources As String = "HumanResources"
    Public Const Module_Timekeeping As String = "Timekeeping"
    Public Const Module_Payroll As String = "Payroll"
    Public Const Module_Training As String = "Training"
    Public Const Module_Workflow As String = "Workflow"

    ''' <summary>
    ''' Report numbers run from 1 to 182 with two gaps: no member is 101 or 159. Casting either of
    ''' those gives a value that Enum.IsDefined rejects. Two aliases, AttendanceCardsReport and
    ''' SocialSecurityMembersListReport, share numbers with earlier members.
    ''' </summary>
    Public Enum ReportType As Integer
        EmployeeProfile = 1
        EmployeesBornInAMonth = 2
        EmployeePreviousJobs = 3
        EmployeeEducations = 4
        NewEmployees = 5
        TerminatedEmployees = 6
        PreEmployeementCheckList = 7
        EmployeesCustody = 8
        MedicalInsuranceMemberShipList = 9
        HeadCountByAverageIncome = 10
        TicketStatement = 11
        BreakdownAverageIncomeByMonth = 12
        MIMemberShipListByMonth = 13
        VacationStatement = 14
        MIMemberShipCertification = 15
        HeadCountByMonth = 16
        EmployeesByAge = 17
        EmployeesLastIncrease = 18
        EmployeeServiceYears = 19
        VacationCurrentBalances = 20
        EmployeeVacationEntitlements = 21
        OverEntitlementVacationBalances = 22
        TotalTakenVacations = 23
        AttendanceCards = 24
        ' The name the attendance cards report (002) uses.
        AttendanceCardsReport = AttendanceCards
        EmployeesWithoutAttendance = 25
        Attendees = 26
        AbsentessInaPeriod = 27
        VacationEOMBalances = 28
        MonthlyPendingHours = 29
        MonthlyLeaves = 30
        MonthlyOvertimeHours = 31
        EOMAccruedVacationBalances = 32
        ReservedVacationsByMonth = 33
        BankPayrollList = 34
        MonthlyEmployerShares = 35
        CashPayrollList = 36
        MonthlyAllowances = 37
        MonthlyDeducations = 38
        DeductionEmployerShares = 39
        AllowancesAndDeductionsByMonth = 40
        YTDDeduction = 41
        SalariesByMonth = 42
        EmployeesEligibleForAllowance = 43
        EmployeesSubjectToDeduction = 44
        MonthlyWorkingDays = 45
        MonthlyOvertime = 46
        DependantsByAge = 47
        EmployeeVacationDetails = 48
        JournalVoucherByAcount = 49
        MonthlyPayrollList = 50
        MonthlyPayrollSheet = 51
        EOMTicketCost = 52
        SummaryEOMVacationCost = 53
        MonthlyAccruedVacations = 54
        Turnover = 55
        FTEReportbyEmployeeType = 56
        FTEReportbyHour = 57
        FTEReportbyGrade = 58
        BasicSalaryVariance = 59
        DiscrepancyByMonth = 60
        UnifiedSocialSecurity = 61
        MonthlyPaidVacations = 62
        MonthlyCityLedger = 63
        EOMVacationCost = 64
        TerminatedMonthlySupplement = 65
        EmployeesWithNoSocialSecurityDeduction = 66
        MonthlyEmployerContribution = 67
        VacationSheet = 68

        VacationSheetWithPageBreak = 69
        AR1 = 70
        AR2 = 71
        AR3 = 72
        MonthlyStaffAttendanceSingleCell = 73
        MonthlyStaffAttendanceSingleCell2 = 74
        MonthlyStaffAttendanceSingleCellWithSymbols = 75
        MonthlyStaffAttendanceWithBalance = 76
        MonthlyStaffAttendanceWithBalance2 = 77
        MonthlyStaffAttendanceNew = 78
        MonthlySubtractiveHours = 79
        DailySubtractiveHours = 80
        MonthlyStaffAttendanceDetails = 81
        MonthlyStaffAttendanceDetailsNewPage = 82
        MonthlyStaffAttendanceDetailsWithWorkingData = 83
        MonthlyStaffAttendanceDetailsWithWorkingDataNewPage = 84
        MonthlyPayRollManagements = 85
        SalaryReview = 86
        VacationConsumptionSummary = 87
        SocialSecurityMemberList = 88
        ' The name the social security members list report (002) uses.
        SocialSecurityMembersListReport = SocialSecurityMemberList
        SocialSecurityDetailDeduction = 89
        SocialSecurityMonthlySubscription = 90
        SocialSecuritySubscriptionForm = 91
        KeyHumanResourcesStatistics = 92
        MonthlySignature = 93
        Payslip = 94
        MonthlyException = 95
        MonthlyStaffAttendance = 96
        MonthlyAttendanceSummary = 97
        MonthlyEmployeeLog = 98
        MonthlyPayrollReconciliation = 99
        LoanStatus = 100
        MonthlyIncomeTaxCalculation = 102
        EmployeeChangeOfStatus = 103
        MonthlyIncomeTax = 104
        EmployeeBadges = 105
        MOL = 106
        Security = 107
        Police = 108
        Intellegence = 109
        AttendanceErrorLog = 110
        PNATax = 111
        HREmployeeFreeSelection = 112
        TkEmployeeFreeSelection = 113
        PREmployeeFreeSelection = 114
        MonthlyPayRollSheetCustom = 115
        PaySlipCustom = 116
        EmployeeTransactions = 117
        MonthlyPayrollReconciliationPage2 = 118
        HeadCountByNationality = 119
        Manning = 120
        ManningBreakdown = 121
        MenuRightsByUser = 122
        UserRightsCrossTab = 123
        MenuRightsByGroup = 124
        GroupRightsCrossTab = 125
        MenuRightsByRoles = 126
        RoleRightsCrossTab = 127
        AnnualBudgetDiscripencies = 128
        IncomeTaxByPeriod = 129
        R10 = 130
        R5 = 131
        EmployeeCertificate = 132
        SalariesTransfer = 133
        StatementOfAccount = 134
        PersonnelActionForm = 135
        CPABankPayrollList = 136
        CPACashBankList = 137
        CPAMonthlyAllowancesBySection = 138
        CPAMonthlyDeductionsBySection = 139
        CustomMOL = 140
        EmployeeLog = 141
        PostPayrollCalculation = 142
        VacationRequest = 143
        LoanRequest = 144
        ''' <summary>
        ''' These two names also exist in ReportOrientation, with the values 1 and 2. An unqualified
        ''' reference is ambiguous, so the enum name decides whether 145 or 1 is meant.
        ''' </summary>
        LandScapeMasterPage = 145
        PortraitMasterPage = 146
        VacationAdvancePayment = 147
        Warning = 148
        Recognition = 149


        StatusChangeRequest = 150
        WarningRequest = 151
        TerminationRequest = 152
        SalaryAdvanceRequest = 153
        SalaryTransferRequest = 154
        NewHireRequest = 155
        PublicHolidayWorkedRequest = 156
        CustomRequest = 157
        TicketRequest = 158

        TrainingCourseAttendance = 160
        Payroll_Log_Report = 161
        Employee_Product_Report = 162
        Payroll_Cost_Report_ByHierarchy = 163
        Payroll_Calculation_List_Report = 164
        Loan_List_Report = 165
        Loan_Details_Report = 166
        New_Employee_Loans_List_Report = 167
        Employee_Loans_Summary_Report = 168
        Transferred_Employees_List_Report = 169
        Employee_Strength_Report = 170
        Summary_Payroll_By_Hierarchy_Report = 171
        Secondment_To_Department_Report = 172
        Secondment_From_Department_Report = 173
        Ending_Secondment_Details_Report = 174
        IncomingEmployeesToDepartment_Report = 175
        Transferred_To_Department_of_Employee_List_Report = 176
        Employee_Job_Data_Payroll_History_List_Report = 177
        EmployeeSalaryList_Report = 178
        Slamat_Guards_Report = 179
        Order_Details = 180
        Transportation_Requests_Report_By_Employee = 181
        Transportation_Requests_Report_By_Organizational_Unit = 182
    End Enum
    Public Enum ReportOrientation
        LandScapeMasterPage = 1
        PortraitMasterPage = 2
    End Enum
    ''' <summary>
    ''' These field keys match as exact strings, and it is the value, not the constant name, that
    ''' matches. For example, CustomReport_VacationBalance holds "VacationBalances". AllowancesTotal
    ''' and TotalAllowances are separate keys, and so are DeductionsTotal and TotalDeductions.
    ''' </summary>
    Public Const CustomReport_Payroll As String = "Payroll"
    Public Const CustomReport_Allowances As String = "Allowances"
    Public Const CustomReport_Deductions As String = "Deductions"
    Public Const CustomReport_VacationTakenDays As String = "VacationTakenDays"
    Public Const CustomReport_VacationTakenCost As String = "VacationTakenCost"
    Public Const CustomReport_VacationBalance As String = "VacationBalances"
    Public Const CustomReport_OpenBalance As String = "OpenBalance"
    Public Const CustomReport_Added As String = "Added"
    Public Const CustomReport_Taken As String = "Taken"
    Public Const CustomReport_CloseBalance As String = "CloseBalance"
    Public Const CustomReport_CloseBalanceCost As String = "CloseBalanceCost"
    Public Const CustomReport_EmployerShares As String = "EmployerShares"
    Public Const CustomReport_WorkingDays As String = "WorkingDays"
    Public Const CustomReport_BasicSalary As String = "BasicSalary"
    Public Const CustomReport_ActualBasicSalary As String = "ActualBasicSalary"

    Public Const CustomReport_DueSalary As String = "DueSalary"
    Public Const CustomReport_AllowancesTotal As String = "AllowancesTotal"
    Public Const CustomReport_GrossSalary As String = "GrossSalary"
    Public Const CustomReport_DeductionsTotal As String = "DeductionsTotal"
    Public Const CustomReport_NetSalary As String = "NetSalary"
    Public Const CustomReport_TotalAllowances As String = "TotalAllowances"
    Public Const CustomReport_TotalDeductions As String = "TotalDeductions"
    Public Const CustomReport_TotalDays As String = "TotalDays"
    Public Const CustomReport_DueDays As String = "DueDays"
    Public Const CustomReport_PaidDays As String = "PaidDays"
    Public Const CustomReport_ServiceChargePoints As String = "ServiceChargePoints"
    Public Const CustomReport_ActualServiceChargePoints As String = "ActualServiceChargePoints"
    Public Const CustomReport_OrginalAllowances As String = "OrginalAllowances"

    ''' <summary>
    ''' These fixed menu indices follow no ReportType numbering. The vacation request menu index is
    ''' 505, while ReportType.VacationRequest is 143, so one cannot stand in for the other.
    ''' </summary>
    Public Const CustomReportMenuIndex_MonthlyPayrollList As Integer = 286
    Public Const CustomReportMenuIndex_VacationCurrentBalances_ForHR As Integer = 249
    Public Const CustomReportMenuIndex_VacationCurrentBalances_ForTK As Integer = 493

    Public Const CustomReportMenuIndex_VacationEOMBalances As Integer = 253
    Public Const CustomReportMenuIndex_VacationRequest As Integer = 505
    Public Const CustomReportMenuIndex_LoanRequest As Integer = 507

    Public Const CustomReportMenuIndex_StatusChangeRequest As Integer = 516
    Public Const CustomReportMenuIndex_WarningRequest As Integer = 518
    Public Const CustomReportMenuIndex_TerminationRequest As Integer = 519
    Public Const CustomReportMenuIndex_SalaryAdvanceRequest As Integer = 521
    Public Const CustomReportMenuIndex_SalaryTransferRequest As Integer = 522
    Public Const CustomReportMenuIndex_NewHireRequest As Integer = 524
    Public Const CustomReportMenuIndex_PublicHolidayWorkedRequest As Integer = 525
    Public Const CustomReportMenuIndex_CustomRequest As Integer = 527
    Public Const CustomReportMenuIndex_TicketRequest As Integer = 528
    Public Const CustomReportMenuIndex_LandScapeMasterPage As Integer = 509
    Public Const CustomReportMenuIndex_PortraitMasterPage As Integer = 510
    Public Const CustomReportMenuIndex_PayslipReport As Integer = 514
    Public Const CustomReportMenuIndex_VacationAdvancePaymentReport As Integer = 511
    Public Const CustomReportMenuIndex_WarningReport As Integer = 512
    Public Const CustomReportMenuIndex_RecognitionReport As Integer = 513

    Public Const EventDetailTagName_EventDate As String = "EventDate"
    Public Const EventDetailTagName_Age As String = "Age"
    Public Const EventDetailTagName_ServiceYears As String = "ServiceYears"
    Public Const EventDetailTagName_MedicalInsuranceDays As String = "MedicalInsuranceDays"

    Public Const EmployeeRequests As String = "E"
    Public Const GeneralRequests As String = "G"
    Public Const SupervisorRequests As String = "S"
    ''' <summary>
    ''' Each escalation code has two names: EscalateToSupervior and SupervisorEscalate are both "S",
    ''' and EscalateToNext and NextEscalate are both "N". "S" also equals SupervisorRequests, so
    ''' only the field being compared gives the letter its meaning.
    ''' </summary>
    Public Const EscalateToSupervior As String = "S"
    Public Const EscalateToNext As String = "N"
    Public Const NextEscalate As String = "N"
    Public Const SupervisorEscalate As String = "S"

    Public Const DeviceMessage_SwipeInDenied As String = "Swipe In Denied"
    ''' <summary>
    ''' The name begins with a backslash, so appending it to a folder path with no trailing
    ''' separator gives a file inside that folder. Path.Combine would instead treat the leading
    ''' backslash as a rooted path and drop the folder.
    ''' </summary>
    Public Const LogFileName As String = "\ServiceLog.txt"
    ''' <summary>
    ''' General is 0, so an unset category defaults to General.
    ''' </summary>
    Public Enum UserFlagCategoriesEnum As Integer
        General = 0
        AttendanceSheet = 1
        ProfileTab = 2

    End Enum

    Public Enum SystemCollectionTypes
        Occupations = 1
        AdminUnits = 2
        Roles = 3
        WFActors = 4
        Grades = 5
        EmployeeTypes = 6
        WFIndirectActors = 7
        Allowances = 8
        Deductions = 9
        VacationTypes = 10
        Employees = 11
    End Enum
    Public Enum CalendarTypes As Integer
        Gregorian = 1
        Hijri = 2
        UmAlQura = 3
    End Enum
    ''' <summary>
    ''' Insert, Update and Delete are 1, 2 and 3, the same numbers RecordStates uses. This enum has
    ''' no member at 0, however, so its default value names nothing.
    ''' </summary>
    Public Enum SalaryTransferStateEnum As Integer
        Insert = 1
        Update = 2
        Delete = 3
    End Enum
    Public Enum ItemType As Integer
        Item = 1
        Collection = 2
    End Enum
    ''' <summary>
    ''' There are only two distinct values. Insert, AddNew and NewTransaction all equal Add (1), and
    ''' Update and EditTransaction both equal Edit (2). Enum.GetNames lists all seven names,
    ''' Enum.GetValues repeats 1 and 2, and ToString may return any alias for a value.
    ''' </summary>
    Public Enum TransTypeEnum As Integer
        Add = 1
        Edit = 2
        Insert = Add
        AddNew = Add
        NewTransaction = Add
        Update = Edit
        EditTransaction = Edit
    End Enum
    ''' <summary>
    ''' None is 0, so a new RecordStates value starts as None. Added and Modified are aliases of
    ''' Insert (1) and Update (2).
    ''' </summary>
    Public Enum RecordStates As Integer
        None = 0
        Insert = 1
        Update = 2
        Delete = 3
        Added = Insert
        Modified = Update
    End Enum

    ''' <summary>
    ''' There are six distinct modes numbered 1 to 6, plus three aliases. Day is 5 and OverNight is
    ''' 6. Flex is 2, so it equals FloatingShift, not FixedShift.
    ''' </summary>
    Public Enum ShiftMode As Integer
        IgnoreShiftBoundaries = 1
        FloatingShift = 2
        FixedShift = 3
        NoShift = 4
        DayShift = 5
        NightShift = 6
        Day = DayShift
        OverNight = NightShift
        Flex = FloatingShift
    End Enum
    Public Enum CurrentEmployeeStatus As Integer
        OnVacation = 1
        OnLeave = 2
        OnOfficialLeave = 3
        OnDuty = 4
        OnOffDuty = 5
        Absant = 6
    End Enum
    Public Enum AttendanceRecordStatus As Integer
        Opened = 1
        Closed = 2

    End Enum
    Public Enum ServiceYearsTypes As Integer
        Property_Service_Years = 1
        Corporate_Service_Years = 2
        Level_Service_Years = 3

    End Enum
    Public Enum OvertimeCompensationMethods As Integer
        Payment = 1
        Accrual = 2

    End Enum
    ''' <summary>
    ''' None is 0 and is the default. The aliases below add names but no values, so the enum still
    ''' holds six distinct values, 0 to 5.
    ''' </summary>
    Public Enum EmployeeStateEnum As Integer
        None = 0
        NewEmployee = 1
        CurrentEmployee = 2
        TerminatedEmployee = 3
        ArchivedEmployee = 4
        RehiredEmployee = 5
        ''' <summary>
        ''' The names GetEmployeeState answers with. NotInsurranceYet is a new employee, one that
        ''' movements may not yet change.
        ''' </summary>
        Unassigned = None
        ''' <summary>
        ''' NewlyHired, New_Employee and NotInsurranceYet are all 1, so a test for any one of them
        ''' is also true for the other two. UnPostedRehireTransaction is 5, the same value as
        ''' RehiredEmployee.
        ''' </summary>
        NewlyHired = NewEmployee
        New_Employee = NewEmployee
        NotInsurranceYet = NewEmployee
        Current = CurrentEmployee
        Terminated = TerminatedEmployee
        Archived = ArchivedEmployee
        UnPostedRehireTransaction = RehiredEmployee
    End Enum
    ''' <summary>
    ''' none is 3, not 0, so a variable left at its default of 0 matches neither none nor either
    ''' candidate mode.
    ''' </summary>
    Public Enum ApprovalTreeFilterMode As Integer
        NextCandidate = 1
        PreviousCandidate = 2
        none = 3

    End Enum
    Public Enum BudgetEmployeeModes As Integer
        All = 1
        MinimumPay = 2
        MaximumPay = 3
    End Enum
    ''' <summary>
    ''' All is 0, so an unset mode means All. PostPayrollCalculation here is 5, while the ReportType
    ''' member of the same name is 142.
    ''' </summary>
    Public Enum AuditLogModes As Integer
        All = 0
        EmployeeLog = 1
        PayrollLog = 2
        ' The modes the log reports (002) ask for: the changes of the documents, the transactions
        ' of the employees, and the postings of payroll calculations.
        ByDocument = 3
        Transactions = 4
        PostPayrollCalculation = 5
    End Enum
    Public Enum PayrollCalculationModes As Integer
        AbsentDays = 1
        WorkingDays = 2
        ''' <summary>
        ''' The amount per payroll day times the entitled days, as WorkingDays.
        ''' </summary>
        ByPayrollDays = WorkingDays
    End Enum
    Public Enum PayrollCalculationVacationModes As Integer
        AffectBenefits = 1
        Paid = 2
        Unpaid = 3
        Due = 4
        AccruedPaidOnOff = 5
        UnpaidOnOff = 6
        PaymentMethod2VacationDays = 7
        PaymentMethod3VacationDays = 8
        PaymentMethod4VacationDays = 9
        SocialSecurityVacationDays = 10
        ''' <summary>
        ''' AccruedPaidVacationOnOffDays (11) and UnPaidVacationOnOffDays (12) have their own
        ''' values. They are not aliases of AccruedPaidOnOffDays (5) and UnpaidOnOffDays (6) below,
        ''' despite the similar names.
        ''' </summary>
        AccruedPaidVacationOnOffDays = 11
        UnPaidVacationOnOffDays = 12
        OnClosedMonth = 13
        PaidOnCurrentMonth = 14
        UnpaidOnCurrentMonth = 15
        ''' <summary>
        ''' The names the vacation day count for payroll calculation selects by.
        ''' </summary>
        BenefitDays = AffectBenefits
        PaidDays = Paid
        UnPaidDays = Unpaid
        DueDays = Due
        AccruedPaidOnOffDays = AccruedPaidOnOff
        UnpaidOnOffDays = UnpaidOnOff
    End Enum


    ''' <summary>
    ''' ShortNames is 0, so an unset names mode falls back to short names.
    ''' </summary>
    Public Enum EmployeeNamesModeEnum As Integer
        ShortNames = 0
        StandardNames = 1
        FullNames = 2
    End Enum
    Public Enum NotificationMethods As Integer
        System = 1
        Email = 2
    End Enum
    Public Enum NotificationStates As Integer
        Pending = 1

        Waiting = 2
        Sent = 3
        Closed = 4
    End Enum


    Public Enum PayrollLogStates As Integer
        NotCalculated = 1
        Succeeded = 2
        Failed = 3
    End Enum

    ''' <summary>
    ''' FlagTypesEnum and FlagGroupTypesEnum both use 1 for property and 2 for cluster, so their
    ''' values convert into each other through the Integer.
    ''' </summary>
    Public Enum FlagTypesEnum As Integer
        PropertyFlag = 1
        ClusterFlag = 2


    End Enum

    Public Enum FlagGroupTypesEnum As Integer
        PropertyFlagGroup = 1
        ClusterFlagGroup = 2
    End Enum
    Public Enum MovmentTypesEnum As Integer
        SalaryChange = 1
        AdminUnitChange = 2
        OccupationChange = 3
        GradeChange = 4
        EmployeeTypeChange = 5
        AllowanceChange = 6
        ContractMaritalStateChange = 7
        TicketEntitlementChange = 8
        BonusEligibilityChange = 9
        ServiceChargeChange = 10
        OvertimeEligibilityChange = 11


    End Enum

    ''' <summary>
    ''' MainBank is 0, so a bank type left at its default reads as a main bank.
    ''' </summary>
    Public Enum BankTypes As Integer
        MainBank = 0
        BankBranch = 1
    End Enum

    ''' <summary>
    ''' PrimaryNames is 0 and is therefore the default names mode.
    ''' </summary>
    Public Enum NamesModeEnum As Integer
        PrimaryNames = 0
        AlternateNames = 1
    End Enum
    ''' <summary>
    ''' The data sources run from 0 to 8 with no gaps. MainDetails, at 0, is the default.
    ''' </summary>
    Public Enum EmployeeProfileDataSourceEnum As Integer
        MainDetails = 0
        PersonalInformation = 1
        SpecialDetails = 2
        JobDetails = 3
        VacationEntitlements = 4
        MedicalInsurance = 5
        Dependants = 6
        IndemnityPreviousUnpaidDays = 7
        Attendance = 8
    End Enum

    Public Enum MovementTypes As Integer
        Salary_Change = 1
        AdminUnit_Change = 2
        Occupation_Change = 3
        Grade_Change = 4
        EmployeeType_Change = 5
        Allowance_Change = 6
        Contract_Marital_State_Change = 7
        Ticket_Entitlement_Change = 8
        Bonus_Eligibility_Change = 9
        Service_Charge_Change = 10
        Overtime_Eligibility_Change = 11
    End Enum

    Public Enum TextEncodingTypes As Integer
        ANSI = 1
        Unicode = 2
        Unicode_big_endian = 3
        UTF8 = 4
    End Enum

    ''' <summary>
    ''' "A" is attendance here and also the value of TKDirection_All below, so only the set the
    ''' letter belongs to tells them apart.
    ''' </summary>
    Public Const TKTransTypes_Attendance As String = "A"
    Public Const TKTransTypes_Access As String = "C"
    Public Const TKTransTypes_Door As String = "E"
    Public Const TKTransTypes_Leave As String = "L"
    'DirectionFlags'
    Public Const TKDirection_All As String = "A"
    ''' <summary>
    ''' All ("A") and Both ("B") are different letters, so a test for one never matches the other.
    ''' </summary>
    Public Const TKDirection_Entry As String = "E"
    Public Const TKDirection_Exit As String = "X"
    Public Const TKDirection_Both As String = "B"

    ''' <summary>
    ''' Transfer_State_Stoped holds "Stopped". The modified and added states hold the same strings
    ''' as the Modified and Added constants below, so they compare equal.
    ''' </summary>
    Public Const Transfer_State_Modified As String = "Modified"
    Public Const Transfer_State_Stoped As String = "Stopped"
    Public Const Transfer_State_Added As String = "Added"

    Public Const ChangeInfo_Name As String = "Name"
    Public Const ChangeInfo_MaritalState As String = "MaritalState"
    Public Const ChangeInfo_Nationality As String = "Nationality"
    Public Const ChangeInfo_Religion As String = "Religion"
    Public Const ChangeInfo_BloodType As String = "BloodType"
    Public Const ChangeInfo_BirthInfo As String = "BirthInfo"
    Public Const ChangeInfo_Address As String = "Address"
    Public Const ChangeInfo_MobileNumber As String = "MobileNumber"

    Public Const ChangeInfo_Email As String = "Email"
    Public Const ChangeInfo_NationalNumber As String = "NationalNumber"
    Public Const ChangeInfo_Photo As String = "Photo"
    Public Const ChangeInfo_OfficialDocuments As String = "OfficialDocuments"
    Public Const ChangeInfo_DependantOfficialDocument = "DependantOfficialDocument"
    Public Const ChangeInfo_Dependants As String = "Dependants"
    Public Const ChangeInfo_Degrees As String = "Degrees"
    Public Const ChangeInfo_Languages As String = "Languages"
    Public Const ChangeInfo_PrevJobs As String = "PrevJobs"

    Public Const Added As String = "Added"
    Public Const Modified As String = "Modified"
    Public Const Deleted As String = "Deleted"

    Public Const SCType_Points As String = "Points"
    Public Const SCType_Amount As String = "Amount"
    ''' <summary>
    ''' These are three-letter allowance codes. "BSD" is also the value of
    ''' SignificantDeduction_BasicSalaryDifference, so the code alone does not tell an allowance
    ''' from a deduction.
    ''' </summary>
    Public Const SignificantAllowance_BonusSalary As String = "BON"

    Public Const SignificantAllowance_BasicSalaryDifference As String = "BSD"
    Public Const SignificantAllowance_Indemnity As String = "IND"
    Public Const SignificantAllowance_Meals As String = "MEL"
    Public Const SignificantAllowance_Overtime As String = "OVT"
    Public Const SignificantAllowance_ReturnSocialSecurity As String = "RSS"
    Public Const SignificantAllowance_ReturnIncomeTax As String = "RTX"
    Public Const SignificantAllowance_ServiceCharge As String = "SCH"
    Public Const SignificantAllowance_TicketAccrual As String = "TKT"
    Public Const SignificantAllowance_TaxOnTax As String = "TOT"
    Public Const SignificantAllowance_Transportation As String = "TRN"
    Public Const SystemDefaultLanguageCode As String = "ENG"
    Public Const SystemAlternateLanguageCode As String = "ARA"
    Public Const SignificantDeduction_Advances As String = "ADV"
    Public Const SignificantDeduction_BasicSalaryDifference As String = "BSD"
    Public Const SignificantDeduction_CityLedger As String = "CLD"
    Public Const SignificantDeduction_MedicalInsurance As String = "MDI"
    Public Const SignificantDeduction_SocialSecurity As String = "SSD"
    Public Const SignificantDeduction_IncomeTax As String = "TAX"
    Public Const ReportHeaderPosition_Left As String = "L"
    Public Const ReportHeaderPosition_Right As String = "R"
    Public Const ReportHeaderPosition_Center As String = "C"
    Public Const MessagesLog_NegativeSalary As String = "N"
    Public Const MessagesLog_MissingTicketCost As String = "T"
    Public Const MonthlyPayrollTaxCalculation_RecordType_Fixed As String = "F"
    Public Const MonthlyPayrollTaxCalculation_RecordType_TaxableIncome As String = "T"
    Public Const MonthlyPayrollTaxCalculation_RecordType_Slice As String = "S"
    Public Const MonthlyPayrollTaxCalculation_RecordType_Exemption As String = "E"

    ''' <summary>
    ''' The device codes are not all the same length: TKDeviceType_X2 is two characters and the rest
    ''' are three.
    ''' </summary>
    Public Const TKDeviceType_Hotmax As String = "HMX"
    Public Const TKDeviceType_KeyboardWedge As String = "KWD"
    Public Const TKDeviceType_Prox As String = "PRX"
    Public Const TKDeviceType_Trax As String = "TRX"
    Public Const TKDeviceType_trax_SU As String = "TSU"
    Public Const TKDeviceType_X2 As String = "X2"
    Public Const SQLLoginName As String = "WorkflowGuest"
    Public Const BayanPrefix As String = "Bayan_"
    Public Const InterfaceLineType_Header As String = "H"
    Public Const InterfaceLineType_Data As String = "D"
    Public Const InterfaceLineType_Footer As String = "F"
    Public Const AuditLogActionType_Insert As String = "I"
    Public Const AuditLogActionType_Update As String = "U"
    Public Const AuditLogActionType_Delete As String = "D"
    Public Const AuditLogActionType_Login As String = "L"
    Public Const AuditLogActionType_Logout As String = "O"
    Public Const AuditLogActionType_EnableAuditLog As String = "E"
    Public Const AuditLogActionType_DisableAuditLog As String = "S"

    Public Const WFRequestCategories_Employee As String = "E"
    Public Const WFRequestCategories_General As String = "G"
    Public Const WFRequestCategories_Supervisor As String = "S"
    ''' <summary>
    ''' There are seven voucher types, each a different single letter.
    ''' </summary>
    Public Const VoucherType_Payroll As String = "P"
    Public Const VoucherType_HeadCount As String = "C"
    Public Const VoucherType_Fund As String = "F"
    Public Const VoucherType_AccrualIndemnity As String = "I"
    Public Const VoucherType_AccrualTickets As String = "T"
    Public Const VoucherType_AccrualVacation As String = "V"
    Public Const VoucherType_WorkingHours As String = "W"

    ''' <summary>
    ''' SupervisorRole and DirectManagerRole are both 2, so a role compared with either name also
    ''' matches the other. UnitHeadRole alone is 1.
    ''' </summary>
    Public Const UnitHeadRole = 1
    Public Const SupervisorRole = 2
    Public Const DirectManagerRole = 2
    ''' <summary>
    ''' These are three-letter timekeeping interface codes, each one different.
    ''' </summary>
    Public Const TimekeepingInterface_Actatek As String = "ACT"
    Public Const TimekeepingInterface_Fargo As String = "FRG"
    Public Const TimekeepingInterface_MFG As String = "MFG"
    Public Const TimekeepingInterface_Nitgen As String = "NTG"
    Public Const TimekeepingInterface_Shaza As String = "SHZ"
    Public Const TimekeepingInterface_TapsComm As String = "TAP"
    Public Const TimekeepingInterface_Termod As String = "TRD"
    Public Const TimekeepingInterface_UNIS As String = "UNS"
End Class
End Namespace
