Namespace Bayan.Reports
''' <summary>
''' Each member's number is the report's fixed code, and members after EmployeeProfile count up by
''' one. Inserting or reordering a member therefore renumbers every report below it. Zero names no
''' report, so an unset value matches nothing.
''' </summary>
Public Enum ReportEnum
    ''' <summary>
    ''' EmployeeProfile is 1, so each code in this run equals the member's position counted from
    ''' here. For example, JournalVoucherByAcount is the 49th member and so is 49, and
    ''' MonthlyPayrollReconciliation, the 99th, is 99.
    ''' </summary>
    EmployeeProfile = 1
    EmployeesBornInAMonth
    EmployeePreviousJobs
    EmployeeEducations
    NewEmployees
    TerminatedEmployees
    PreEmployeementCheckList
    EmployeesCustody
    MedicalInsuranceMemberShipList
    HeadCountByAverageIncome
    TicketStatement
    BreakdownAverageIncomeByMonth
    MIMemberShipListByMonth
    VacationStatement
    MIMemberShipCertification
    HeadCountByMonth
    EmployeesByAge
    EmployeesLastIncrease
    EmployeeServiceYears
    VacationCurrentBalances
    EmployeeVacationEntitlements
    OverEntitlementVacationBalances
    TotalTakenVacations
    ''' <summary>
    ''' AttendanceCards is code 24. AttendanceCardsReport further down is assigned this member, so
    ''' both names hold 24 and compare equal.
    ''' </summary>
    AttendanceCards
    EmployeesWithoutAttendance
    Attendees
    AbsentessInaPeriod
    VacationEOMBalances
    MonthlyPendingHours
    MonthlyLeaves
    MonthlyOvertimeHours
    EOMAccruedVacationBalances
    ReservedVacationsByMonth
    BankPayrollList
    MonthlyEmployerShares
    CashPayrollList
    MonthlyAllowances
    ''' <summary>
    ''' The name is used as it stands, and MonthlyDeductionsReport is defined from it. Renaming this
    ''' member breaks that alias and any Enum.Parse of the old text.
    ''' </summary>
    MonthlyDeducations
    DeductionEmployerShares
    AllowancesAndDeductionsByMonth
    YTDDeduction
    SalariesByMonth
    EmployeesEligibleForAllowance
    EmployeesSubjectToDeduction
    MonthlyWorkingDays
    MonthlyOvertime
    DependantsByAge
    EmployeeVacationDetails
    ''' <summary>
    ''' JournalVoucherByAccount, with a different spelling, is defined below as this same value 49.
    ''' Parsing either name yields the same code.
    ''' </summary>
    JournalVoucherByAcount
    MonthlyPayrollList
    MonthlyPayrollSheet
    EOMTicketCost
    SummaryEOMVacationCost
    MonthlyAccruedVacations
    Turnover
    FTEReportbyEmployeeType
    FTEReportbyHour
    FTEReportbyGrade
    BasicSalaryVariance
    DiscrepancyByMonth
    UnifiedSocialSecurity
    MonthlyPaidVacations
    MonthlyCityLedger
    EOMVacationCost
    TerminatedMonthlySupplement
    EmployeesWithNoSocialSecurityDeduction
    MonthlyEmployerContribution
    VacationSheet
    VacationSheetWithPageBreak
    ''' <summary>
    ''' AR1, AR2 and AR3 are codes 70, 71 and 72. The digits in their names are not their codes.
    ''' </summary>
    AR1
    AR2
    AR3
    ''' <summary>
    ''' These attendance layouts run from 73 (MonthlyStaffAttendanceSingleCell) to 84. Each of them
    ''' has an AttendanceSheet alias below.
    ''' </summary>
    MonthlyStaffAttendanceSingleCell
    MonthlyStaffAttendanceSingleCell2
    MonthlyStaffAttendanceSingleCellWithSymbols
    MonthlyStaffAttendanceWithBalance
    MonthlyStaffAttendanceWithBalance2
    MonthlyStaffAttendanceNew
    MonthlySubtractiveHours
    DailySubtractiveHours
    MonthlyStaffAttendanceDetails
    MonthlyStaffAttendanceDetailsNewPage
    MonthlyStaffAttendanceDetailsWithWorkingData
    MonthlyStaffAttendanceDetailsWithWorkingDataNewPage
    MonthlyPayRollManagements
    SalaryReview
    VacationConsumptionSummary
    SocialSecurityMemberList
    SocialSecurityDetailDeduction
    SocialSecurityMonthlySubscription
    SocialSecuritySubscriptionForm
    KeyHumanResourcesStatistics
    MonthlySignature
    Payslip
    MonthlyException
    ''' <summary>
    ''' MonthlyStaffAttendance is 96, and AttendanceSheet below takes the same value.
    ''' </summary>
    MonthlyStaffAttendance
    MonthlyAttendanceSummary
    MonthlyEmployeeLog
    MonthlyPayrollReconciliation
    ''' <summary>
    ''' LoanStatus is code 100, the last of the run counted up from EmployeeProfile.
    ''' </summary>
    LoanStatus
    ''' <summary>
    ''' This value is set explicitly, so code 101 is left unused and later members continue from
    ''' 102.
    ''' </summary>
    MonthlyIncomeTaxCalculation = 102
    ''' <summary>
    ''' Counting resumes from the explicit 102, so EmployeeChangeOfStatus is 103. Each later member
    ''' here is 14 less than its position in this list would suggest from the top.
    ''' </summary>
    EmployeeChangeOfStatus
    MonthlyIncomeTax
    EmployeeBadges
    MOL
    Security
    Police
    Intellegence
    AttendanceErrorLog
    PNATax
    HREmployeeFreeSelection
    TkEmployeeFreeSelection
    PREmployeeFreeSelection
    MonthlyPayRollSheetCustom
    PaySlipCustom
    EmployeeTransactions
    MonthlyPayrollReconciliationPage2
    HeadCountByNationality
    Manning
    ManningBreakdown
    ''' <summary>
    ''' MenuRightsByUser is 122 and UserRightsCrossTab is 123; both have aliases below.
    ''' GroupRightsCrossTab and RoleRightsCrossTab have none.
    ''' </summary>
    MenuRightsByUser
    UserRightsCrossTab
    MenuRightsByGroup
    GroupRightsCrossTab
    MenuRightsByRoles
    RoleRightsCrossTab
    AnnualBudgetDiscripencies
    IncomeTaxByPeriod
    ''' <summary>
    ''' R10 is 130 and R5 is 131. As with AR1, the digits do not give the code.
    ''' </summary>
    R10
    R5
    EmployeeCertificate
    ''' <summary>
    ''' SalariesTransfer is 133, and rptRADKhalyTaklef below shares it. StatementOfAccount is 134.
    ''' </summary>
    SalariesTransfer
    StatementOfAccount
    PersonnelActionForm
    CPABankPayrollList
    CPACashBankList
    CPAMonthlyAllowancesBySection
    ''' <summary>
    ''' CPAMonthlyDeductionsBySection is 139. Two aliases below, CPA_MONTHLY_DEDUCTIONS_BY_SECTION
    ''' and MONTHLY_DEDUCTIONS_BY_SECTION, both resolve to it.
    ''' </summary>
    CPAMonthlyDeductionsBySection
    CustomMOL
    EmployeeLog
    PostPayrollCalculation
    VacationRequest
    LoanRequest
    ''' <summary>
    ''' These are codes 145 and 146. They share names with ReportOrientation members but not
    ''' numbers, so convert between the two enums by name.
    ''' </summary>
    LandScapeMasterPage
    PortraitMasterPage
    ''' <summary>
    ''' The count continues from PortraitMasterPage, so VacationAdvancePayment is 147.
    ''' </summary>
    VacationAdvancePayment
    Warning
    Recognition
    StatusChangeRequest
    WarningRequest
    TerminationRequest
    SalaryAdvanceRequest
    SalaryTransferRequest
    NewHireRequest
    PublicHolidayWorkedRequest
    CustomRequest
    TicketRequest
    ''' <summary>
    ''' Code 159 is skipped here: TicketRequest is 158, this starts again at 160, and
    ''' EmployeeRecognition is 161.
    ''' </summary>
    TrainingCourseAttendance = 160
    ''' <summary>
    ''' EmployeeRecognition is 161, the highest code outside the 1000 block. A new member added
    ''' right after it without a value gets 162.
    ''' </summary>
    EmployeeRecognition
    ' Names the reports use for the layouts above (same values, so GetReprot hands out the same
    ' layout).
    AttendanceCardsReport = AttendanceCards
    ''' <summary>
    ''' Because several names share one value, Enum.ToString and Enum.GetName may return either name
    ''' for it. Compare values, not names, and expect Enum.GetValues to list a shared value once per
    ''' name.
    ''' </summary>
    AttendanceSheet = MonthlyStaffAttendance
    AttendanceSheet1Cell = MonthlyStaffAttendanceSingleCell
    AttendanceSheet2Cell = MonthlyStaffAttendanceSingleCell2
    AttendanceSheetPageBreak = MonthlyStaffAttendanceNew
    AttendanceSheetWithBalances = MonthlyStaffAttendanceWithBalance
    AttendanceSheetWithBalancesPageBreak = MonthlyStaffAttendanceWithBalance2
    AttendanceSheetWithSymbolsPageBreak = MonthlyStaffAttendanceSingleCellWithSymbols
    AttendanceSheetDetailsReport = MonthlyStaffAttendanceDetails
    AttendanceSheetDetailsPageBreakReport = MonthlyStaffAttendanceDetailsNewPage
    AttendanceSheetDetailsWithWoringDetailsReport = MonthlyStaffAttendanceDetailsWithWorkingData
    AttendanceSheetDetailsWithWoringDetailsPageBreakReport = MonthlyStaffAttendanceDetailsWithWorkingDataNewPage
    AttendeesReport = Attendees
    BasicSalaryVarianceReport = BasicSalaryVariance
    ''' <summary>
    ''' Budget_Analysis is code 128, the same as AnnualBudgetDiscripencies.
    ''' </summary>
    Budget_Analysis = AnnualBudgetDiscripencies
    CPABankPayrollReport = CPABankPayrollList
    CPA_MONTHLY_DEDUCTIONS_BY_SECTION = CPAMonthlyDeductionsBySection
    MONTHLY_DEDUCTIONS_BY_SECTION = CPAMonthlyDeductionsBySection
    DependantsByAgeReport = DependantsByAge
    ''' <summary>
    ''' Sup_Sheet and Detailed_Deduction are both SocialSecurityDetailDeduction, code 89. This gives
    ''' three names for one value.
    ''' </summary>
    Sup_Sheet = SocialSecurityDetailDeduction
    Detailed_Deduction = SocialSecurityDetailDeduction
    EOMAccruedVacationBalancesReport = EOMAccruedVacationBalances
    EmployeeTransactionReport = EmployeeTransactions
    EmployeeVacationEntitlementsReport = EmployeeVacationEntitlements
    EmployeesCustodyReport = EmployeesCustody
    EmployeesSubjectToDeductionReport = EmployeesSubjectToDeduction
    EmployeesWithNoSocialSecurityDeductionReport = EmployeesWithNoSocialSecurityDeduction
    FRM_PR_Manning_Summary = Manning
    FTEByEmployeeTypeReport = FTEReportbyEmployeeType
    FTEByGradeReport = FTEReportbyGrade
    FTEByHour = FTEReportbyHour
    ''' <summary>
    ''' The alias takes EmployeesBornInAMonth's code 2.
    ''' </summary>
    HRR031A_EmplooyeesbornInMonth = EmployeesBornInAMonth
    HeadCountByAverageIncomeReport = HeadCountByAverageIncome
    JournalVoucherByAccount = JournalVoucherByAcount
    KeyHumanResourcesStatisticsReport = KeyHumanResourcesStatistics
    LoanStatusReport = LoanStatus
    MIMemberShipCertificationReport = MIMemberShipCertification
    MIMemberShipListByMonthReport = MIMemberShipListByMonth
    MOLReport = MOL
    MedicalInsuranceMemberShipListReport = MedicalInsuranceMemberShipList
    MenuRightsHierarchical = MenuRightsByUser
    MenuRightsLevels = UserRightsCrossTab
    MenuRightsByUserGroupHiearical = MenuRightsByGroup
    MenuRightsByRoleHiearical = MenuRightsByRoles
    MonthlyDeductionsReport = MonthlyDeducations
    MonthlyEmployeeLogReport = MonthlyEmployeeLog
    MonthlyLeaves_rpt = MonthlyLeaves
    MonthlyPendingHoursReport = MonthlyPendingHours
    N_15_2_MonthlyEmployerContribution = MonthlyEmployerContribution
    N_3_15_SSMonthlySignature = MonthlySignature
    PNATaxReport = PNATax
    PoliceReport = Police
    ''' <summary>
    ''' R0077 is TerminatedMonthlySupplement, code 65. The digits in the name are not that code.
    ''' </summary>
    R0077 = TerminatedMonthlySupplement
    RptMonthlyPayRollList = MonthlyPayrollList
    SalaryReviewReport = SalaryReview
    SecurityReport = Security
    SocialSecurityMembersListReport = SocialSecurityMemberList
    SocialSecurityMonthlySubscriptionReport = SocialSecurityMonthlySubscription
    TerminationRequestPDF = TerminationRequest
    UnifiedSocialSecurityReport = UnifiedSocialSecurity
    VacationSheets = VacationSheet
    VacationSheetsPageBreak = VacationSheetWithPageBreak
    WFRequestDetails_TicketRequest = TicketRequest
    YTDDeductionReport = YTDDeduction
    rptEmployeeEducations = EmployeeEducations
    rptEmployeePreviousJob = EmployeePreviousJobs
    rptKashfEtlake = StatementOfAccount
    ''' <summary>
    ''' An alias written without an initializer would continue from the value above. Placed here, it
    ''' would get 134 and silently equal StatementOfAccount, so every alias in this block needs an
    ''' explicit value.
    ''' </summary>
    rptRADKhalyTaklef = SalariesTransfer
    ' Names the reports use that have no layout of their own here (GetReprot gives Nothing).
    GovernmentLicence = 1000
    SalaryDetailByAdminUnitAndEmployeeOtherCurrency
    SalaryDetailByAdminUnitAndEmployeeOtherCurrencyByAdminUnitLastLevelCode
    SalaryDetailStep1ReportEGYOtherCurrency
    ''' <summary>
    ''' The members after GovernmentLicence count up by one, so this last member is 1004. A new
    ''' unvalued member appended here would take 1005.
    ''' </summary>
    SalaryDetailStep1ReportEGYOtherCurrencyByLastLevelCode
End Enum
End Namespace
