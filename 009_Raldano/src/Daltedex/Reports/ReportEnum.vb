Namespace Daltedex.Reports
''' <summary>
''' Reports whose layouts Functions.GetReprot hands out, in the order of its cases. Values count up
''' from 1.
''' </summary>
Public Enum ReportEnum
    ''' <summary>
    ''' Each member up to EmployeeRecognition takes the previous value plus one, so its position
    ''' fixes its value: EmployeeProfile is 1, TerminatedEmployees 6 and EmployeeRecognition 150.
    ''' Inserting or removing a member here shifts every later value by one. The aliases further
    ''' down name their targets rather than numbers, so they move along with them.
    ''' </summary>
    EmployeeProfile = 1
    EmployeesBornInAMonth
    PreviousJobs
    AcademicQualifications
    NewEmployees
    TerminatedEmployees
    PreEmployementChecklist
    EmployeesCustody
    MemberShipList
    HeadCountByAverageIncome
    TicketStatement
    BreakdownAverageIncomeByMonth
    MIMemberShiplistByMonth
    VacationStatement
    MIMemberShipCertification
    HeadCountByMonth
    EmployeesByAge
    EmployeesLastIncrease
    ''' <summary>
    ''' EmployeeServiceYears is 19, and RPT1019 below is another name for that value.
    ''' </summary>
    EmployeeServiceYears
    VacationCurrentBalances
    EmployeeVacationEntitlements
    OverEntitlementVacationBalances
    TotalTakenVacations
    AttendanceCards
    EmployeesWithoutAttendance
    AttendanceInDay
    AbsenteesInaPeriod
    VacationEOMBalances
    MonthlyPendingHours
    MonthlyLeaves
    MonthlyOvertimeHours
    EOMAccruedVacationBalances
    ReservedVacationsByMonth
    BanksPayrollList
    MonthlyEmployerShares
    CashPayrollList
    ''' <summary>
    ''' MonthlyAllow is 37, and both MonthlyAllowances and MonthlyAllowancesReport below share that
    ''' value.
    ''' </summary>
    MonthlyAllow
    MonthlyDeductions
    DeductionEmployerShares
    Allow_and_Deduct_By_Month
    YTDDeduction
    SalariesByMonth
    EmployeesEligibleForAllowanc
    EmployeeSubjectToADeduction
    MonthlyWorkingDays
    Overtime
    DependantsByAge
    EmployeeVacationDetails
    JournalVoucherbyAccount
    MonthlyPayrollList
    MonthlyPayrollSheet
    EOMTicketsCost
    SummaryVacationCostByMonth
    MonthlyAccrure
    TurnOverForBudget
    FTEReportbyEmployeeType
    FTEReportbyHour
    FTEReportByGrade
    BasicSalaryVariance
    DiscrepancyByMonth
    UnifiedSocialSecurityReport
    MonthlyPaidVacations
    MonthlyCityLedger
    EOMVacationsCost
    SocialSecurityTerminatedMonthlySupplement
    EmployeesWithNoSocialSecurityDeduction
    SocialSecurityMonthlyEmployerContribution
    VacationSheet
    VacationSheetNewPage
    AR1
    ''' <summary>
    ''' AR2 is 71, and Objects7 below is another name for that value.
    ''' </summary>
    AR2
    Ar3
    MonthlyStaffAttendanceSingleCell
    MonthlyStaffAttendanceSingleCell2
    MonthlyStaffAttendanceSingleCellWithSymbols
    MonthlyStaffAttendanceWithBalance
    MonthlyStaffAttendanceWithBalance2
    MonthlyStaffAttendanceNew
    MonthlySubtractiveHours
    MonthlyStaffAttendanceDetails
    MonthlyStaffAttendanceDetailsNewPage
    MonthlyStaffAttendanceDetailsWithWorkingData
    MonthlyStaffAttendanceDetailsWithWorkingDataNewPage
    MonthlyPayrollManagement
    SalaryReviewReport
    VacationConsumptionSummary
    SocialSecurityMembersList
    SocialSecurityMembersListByMonth
    MonthlySubscription
    SocialSecuritySubscriptionForm
    KeyHumanResourcesStatistics
    SocialSecurityMonthlySignature
    ''' <summary>
    ''' PaySlipD is 93, which PaySlipReport_Custom aliases, while PaySlipReport aliases PaySlip at
    ''' 110. The two payslip aliases therefore lead to different layouts.
    ''' </summary>
    PaySlipD
    MonthlyExceptionReport
    MonthlyAttendanceSummary
    MonthlyEmployeeLog
    MonthlyPayrollReconciliation
    LoanStatus
    MonthlyIncomeTaxCalculation
    EmployeeChangeOfStatus
    MonthlyIncomeTax
    EmployeeBadges
    MOL
    Security
    Police
    Intellegence
    AttendanceErrorLog
    MonthlyPensionCalculation
    MonthlyPayrollCalculation
    PaySlip
    EmployeeTransactions
    MonthlyPayrollReconciliationPage2
    HeadCountByNationality
    Manning
    ManningBreakdown
    UserRights
    PortalUsers
    UserAdmin
    PortalAdmin
    UserRightsCrossTab
    PortalCrossTab
    AnnualBudgetDiscripencies
    IncomeTaxByPeriod
    R10
    R5
    EmployeeCertificate
    SalariesTransfer
    StatementOfAccount
    PersonnelActionForm
    CPABankPayrollList
    CPACashBankList
    CPAMonthlyAllowancesAndDeductionsByMonth
    CPAAllowAndDeductByMonth
    CustomMOL
    EmployeeLogTA
    PostPayroll
    VacationRequest
    LoanRequest
    StatusChangeRequest
    WarningRequest
    TerminationRequest
    SalaryAdvanceRequest
    SalaryTransferRequest
    NewHireRequest
    PublicHolidayWorkedRequest
    CustomRequest
    TicketRequest
    EmployeeWarning
    ''' <summary>
    ''' TrainingCourseAttendance is 149, and two aliases below share it, so three names carry this
    ''' value.
    ''' </summary>
    TrainingCourseAttendance
    EmployeeRecognition
    ' Names the reports use for the layouts above (same values, so GetReprot hands out the same
    ' layout).
    TerminatedEmployeesReport = TerminatedEmployees
    ''' <summary>
    ''' An alias is a second name for an existing value, not a new member, so Enum.Parse of either
    ''' name yields the same number. Converting such a value back to text with ToString or
    ''' Enum.GetName may give any of its names, so code that compares names rather than values
    ''' cannot count on getting the base one.
    ''' </summary>
    Pre_EmployeeCheckList = PreEmployementChecklist
    TickeStatement = TicketStatement
    EmployeesLastIncreaseReport = EmployeesLastIncrease
    RPT1019 = EmployeeServiceYears
    VacationCurrentBalance = VacationCurrentBalances
    EmployeesWithoutAttendanceReport = EmployeesWithoutAttendance
    MonthlyOvertimeHoursReport = MonthlyOvertimeHours
    MonthlyEmployerSharesReport = MonthlyEmployerShares
    Payroll_CashPayrollList = CashPayrollList
    MonthlyAllowances = MonthlyAllow
    MonthlyAllowancesReport = MonthlyAllow
    Payroll_DeductionEmployerShare = DeductionEmployerShares
    PayrollAllowancesAndDeductionCrossTab = Allow_and_Deduct_By_Month
    EmployeesEligibleForAllowance = EmployeesEligibleForAllowanc
    MonthlyOvertimeReport = Overtime
    EmployeeVacationDetailsReport = EmployeeVacationDetails
    EOMTicketCostReport = EOMTicketsCost
    SummaryEOMVacationCostByMonthReport = SummaryVacationCostByMonth
    DiscrepancyByMonthReport = DiscrepancyByMonth
    Objects7 = AR2
    SocialSubscriptionForm = SocialSecuritySubscriptionForm
    MonthlyPayroll06_PayrollReconciliationReport = MonthlyPayrollReconciliation
    MonthlyPayrollManagment = MonthlyPayrollManagement
    PaySlipReport = PaySlip
    PaySlipReport_Custom = PaySlipD
    RP_TK_AttendanceErrorLog = AttendanceErrorLog
    ClientMenuRights_CS = UserRights
    ClientMenuRights_CT = UserRightsCrossTab
    IncomeTaxByPeriodReport = IncomeTaxByPeriod
    EmployeesMovement = NewEmployees
    ''' <summary>
    ''' StmLoan resolves to LoanRequest's value, 138, not to LoanStatus at 98.
    ''' </summary>
    StmLoan = LoanRequest
    submit_salaryadvancerequest = SalaryAdvanceRequest
    WorkflowRequests_SalaryTransferRequest = SalaryTransferRequest
    R_HR_Warning = EmployeeWarning
    Recognition = EmployeeRecognition
    TrainingCourseAttendanceReport = TrainingCourseAttendance
    TrainingCourseAttendanceReportR = TrainingCourseAttendance
    ' Names the reports use that have no layout of their own here (GetReprot gives Nothing).
    CPAMonthlyAllowancesBySection = 1000
    LBANK03_Payroll_Reconciliation
    SalaryDetailByAdminUnitAndEmployeeOtherCurrency
    SalaryDetailByAdminUnitAndEmployeeOtherCurrencyByAdminUnitLastLevelCode
    SalaryDetailStep1ReportEGYOtherCurrency
    ''' <summary>
    ''' The member after this one, MonthlyCityLedgerReportHTML, also counts on, to 1006. That is its
    ''' own value, not MonthlyCityLedger's 63, so it is not an alias of the city ledger layout
    ''' despite the shared template.
    ''' </summary>
    SalaryDetailStep1ReportEGYOtherCurrencyByLastLevelCode
    ''' <summary>The monthly city ledger for the web (HTML) viewer; it loads the city ledger template.</summary>
    MonthlyCityLedgerReportHTML
End Enum
End Namespace
