' Holds Daltedex's shared enums and string constants inside one Constants class, as named numbers
' and codes with no logic. Several enums give two or more names to one value, so comparing by
' value treats those names as one member. Turning such a value back into text may give any of its
' names.
Namespace Daltedex.Entities.Extensions
''' <summary>
''' Daltedex's enums, following Bayan's Constants: the enums that this line's code names, with
''' Bayan's members and values. A second name that the code reads for the same value (Insert for Add,
''' FullName for FullNames, Loan for LoanRequest) carries the same number.
''' </summary>
Public Class Constants
    ''' <summary>
    ''' Starts at 0, so an unset AllowanceTypes reads as Cash.
    ''' </summary>
    Public Enum AllowanceTypes As Integer
        Cash = 0
        Inkind = 1
    End Enum
    ''' <summary>
    ''' Numbered from 1, so the default 0 is no difference type, not even None.
    ''' </summary>
    Public Enum BOPayrollVoucherDifferenceTypes As Integer
        None = 1
        AgainstEmployee = 2
        AgainstVacation = 3
    End Enum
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
        ''' Defined by reference to the member above, so it stays 5 and follows
        ''' DeductionEmployerShare if that number changes.
        ''' </summary>
        EmployerDeduction = DeductionEmployerShare
        ''' <summary>
        ''' The voucher builders' mode that maps each allowance by its own definition, as Bayan numbers it.
        ''' </summary>
        AllowanceDefinition = 6
    End Enum
    ''' <summary>
    ''' [Short] is bracketed because Short is a Visual Basic keyword; every alias reuses 0, 1 or 2,
    ''' and the default 0 reads as ShortNames.
    ''' </summary>
    Public Enum EmployeeNamesModeEnum As Integer
        ShortNames = 0
        StandardNames = 1
        FullNames = 2
        [Short] = 0
        ShortName = 0
        Standard = 1
        Full = 2
        FullName = 2
    End Enum
    ''' <summary>
    ''' None shares 0 with MainDetails, so a test for None also passes for MainDetails; VacationEnt
    ''' shares 4 with VacationEntitlements.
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
        None = 0
        VacationEnt = 4
    End Enum
    ''' <summary>
    ''' None is 0 and distinct from every state; 1 is the only value with a second name.
    ''' </summary>
    Public Enum EmployeeStateEnum As Integer
        None = 0
        NewEmployee = 1
        CurrentEmployee = 2
        TerminatedEmployee = 3
        ArchivedEmployee = 4
        RehiredEmployee = 5
        ''' <summary>
        ''' A new employee, not yet insured: the name GetEmployeeState answers with, as in Bayan.
        ''' </summary>
        NotInsurranceYet = NewEmployee
    End Enum
    Public Enum NamesModeEnum As Integer
        PrimaryNames = 0
        AlternateNames = 1
    End Enum
    ''' <summary>
    ''' The same two numbers, 1 and 2, that the Bayan system views' PayrollCalculationMode.GetAll
    ''' builds.
    ''' </summary>
    Public Enum PayrollCalculationModes As Integer
        AbsentDays = 1
        WorkingDays = 2
    End Enum
    ''' <summary>
    ''' Numbered 1 to 15 without gaps; 0 is none of these modes.
    ''' </summary>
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
        AccruedPaidVacationOnOffDays = 11
        UnPaidVacationOnOffDays = 12
        OnClosedMonth = 13
        PaidOnCurrentMonth = 14
        UnpaidOnCurrentMonth = 15
    End Enum
    ''' <summary>
    ''' Delete is 3, the same number TransTypeEnum gives NewObject.
    ''' </summary>
    Public Enum RecordStates As Integer
        None = 0
        Insert = 1
        Update = 2
        Delete = 3
    End Enum
    ''' <summary>
    ''' Values run in steps of one from EmployeeProfile at 1 to TicketRequest at 158, except where
    ''' noted below; casting a number with no member to ReportType still succeeds, but
    ''' Enum.IsDefined returns False for it.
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

        ''' <summary>
        ''' Numbering continues across the blank line: VacationSheet is 68 and this is 69.
        ''' </summary>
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
        ''' <summary>
        ''' LoanStatus is 100 and this is 102, so 101 has no name.
        ''' </summary>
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

        ''' <summary>
        ''' 160 follows TicketRequest at 158; nothing is numbered 159.
        ''' </summary>
        TrainingCourseAttendance = 160
        ''' <summary>
        ''' Aliases: VacationCurrentBalance is the same 20 as VacationCurrentBalances, and
        ''' Report_MonthlyIncomeTax the same 104 as MonthlyIncomeTax.
        ''' </summary>
        VacationCurrentBalance = 20
        Report_MonthlyIncomeTax = 104
    End Enum
    ''' <summary>
    ''' Numbered 1 to 14, then CustomRerquest at 100 with 15–99 unnamed; SalaryAdvance repeats 9.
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
        Loan = 7
        SalaryAdvance = 9
    End Enum
    ''' <summary>
    ''' Numbered from 1, so a ShiftMode left at its default 0 is none of these modes.
    ''' </summary>
    Public Enum ShiftMode As Integer
        IgnoreShiftBoundaries = 1
        FloatingShift = 2
        FixedShift = 3
        NoShift = 4
        DayShift = 5
        NightShift = 6
    End Enum
    ''' <summary>
    ''' Declared without As, so the underlying type is Integer; starting at 0 means an unset
    ''' TKErrors reads as EmployeeHasNoProfileRecordDiscarded.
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
        ''' Shares 5 with OutRecordLessThanInRecordRecordDiscarded, so a stored 5 cannot tell the
        ''' discarded and kept cases apart.
        ''' </summary>
        OutRecordLessThanInRecord = 5
        ''' <summary>
        ''' Defined by reference, so it stays 7 and follows EmployeeNotAllowedToSwipeIn if that
        ''' number changes.
        ''' </summary>
        InvalidDoubleSwipe = EmployeeNotAllowedToSwipeIn
    End Enum
    ''' <summary>
    ''' The adjustment flags of the automatic vacation credits, as the Bayan line's Constants has
    ''' them: "C" a (monthly or annual) auto credit, "Z" the annual auto credit's balance closure.
    ''' </summary>
    Public Const AdjustmentFlags_AnnualAutoCreditBalanceClosure As String = "Z"
    Public Const AdjustmentFlags_AutoCredit As String = "C"
    ''' <summary>
    ''' The discrepancy types (DiscrepancyType.DiscrepancyTypeID), as the Bayan line's Constants
    ''' numbers them.
    ''' </summary>
    Public Enum DiscrepancyTypes As Integer
        ''' <summary>
        ''' Numbered 1 to 8; 0 names no discrepancy type.
        ''' </summary>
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
    ''' Converting a RecordStates value here by number maps Insert to Add, Update to Edit and Delete
    ''' to NewObject, and leaves RecordStates.None (0) with no member.
    ''' </summary>
    Public Enum TransTypeEnum As Integer
        Add = 1
        Edit = 2
        Insert = 1
        Update = 2
        NewObject = 3
    End Enum
    ''' <summary>
    ''' Item is 1 and Collection 2; the default 0 is neither.
    ''' </summary>
    Public Enum ItemType As Integer
        Item = 1
        Collection = 2
    End Enum
End Class
End Namespace
