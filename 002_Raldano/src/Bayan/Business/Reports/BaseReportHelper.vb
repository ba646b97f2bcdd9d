' Turns a report identifier into a newly built report object that a caller can then run against a
' given database connection. GetReport, the only member, uses one Select Case to map each
' ReportEnum value to a concrete report class. Each branch returns a fresh object, typed as
' ReportBaseNew, built from the caller's connection string. Most branches pass the caller's
' SourceEnum through unchanged. The workflow request reports and the two master page reports fix
' their own source, and four classes take no source at all. Nothing is cached between calls, and
' an identifier with no branch yields Nothing instead of raising an error.
Imports Raldano.Bayan.Entities.Enums
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Reports.HR
Imports Raldano.Bayan.Reports.ST
Imports Raldano.Bayan.Reports.TK
Namespace Bayan.Business.Reports
''' <summary>
''' As a Module, its members are shared and are called as BaseReportHelper.GetReport without an
''' instance. It declares no fields, so separate calls cannot affect each other through this code.
''' </summary>
Public Module BaseReportHelper

#Region "Methods"

    ''' <summary>
    ''' ReportID alone decides which class is built. ConnectionString goes unchanged into every
    ''' constructor. Source reaches the constructor only in branches that pass it; elsewhere it is
    ''' replaced or dropped. The result is typed as ReportBaseNew, so callers that need members
    ''' specific to a subclass must cast it. For example, GetReport(ReportEnum.BirthdayList, cs,
    ''' src) returns New EmployeesBornInAMonthReport(cs, src). Two calls with the same arguments
    ''' give two separate objects, never the same instance.
    ''' </summary>
    Public Function GetReport(ByVal ReportID As Bayan.Reports.ReportEnum, ByVal ConnectionString As String, ByVal Source As SourceEnum) As ReportBaseNew

        ' Select Case checks its cases from top to bottom and runs only the first match. If two
        ' enum members ever had the same underlying value, only the earlier branch could be
        ' reached. A new report becomes available only when both its enum member and a Case here
        ' exist. Without the Case, the call silently lands in Case Else.
        Select Case ReportID
            ' Unless a later comment says otherwise, each branch from here to
            ' PostPayrollCalculationReport passes the caller's Source through as given. The same
            ' class is therefore built for whichever SourceEnum the caller supplies, and any
            ' behaviour tied to that source is decided inside the report class, not here.
            Case Bayan.Reports.ReportEnum.GeneralEmployeeProfileData
                Return New EmployeeProfileReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.BirthdayList
                Return New EmployeesBornInAMonthReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeePreviousJobReport
                Return New EmployeePreviousJobReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeeEducationalreports
                Return New EmployeeEducationsReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.NewEmployeesList
                Return New NewEmployeesReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.TerminatedEmployeesList
                Return New TerminatedEmployeesReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.PreEmploymentChecklist
                Return New Pre_EmploymentCheckListReoprt(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.CustodyList
                Return New EmployeesCustodyReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MedicalInsuranceMemberShip
                Return New MedicalInsuranceMemberShipListReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.HeadCountByAverageIncome
                Return New HeadCountByAverageIncomeReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.TicketStatement
                Return New TicketStatementReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MemberShipListByMonth
                Return New MIMemberShipListByMonthReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.VacationStatement
                Return New VacationStatementReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MedicalInsuranceMemberShipCertificate
                Return New MIMemberShipCertificationReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.HeadCountByMonth
                Return New HeadCountByMonthReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeesByAgeRange
                Return New EmployeesByAgeReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeesWhoDidNotGetTheirLastIncrease
                Return New EmployeesLastIncreaseReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeeServiceYears
                Return New EmployeeServiceYearsReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.VacationCurrentBalances
                Return New VacationCurrentBalancesReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeeVacationEntitlements
                Return New EmployeeVacationEntitlementsReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.OverEntitlementVacationBalancesReport
                Return New OverEntitlementVacationBalancesReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.TotalTakenVacations
                Return New TotalTakenVacationsReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.AttendanceCards
                Return New AttendanceCardsReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeesWithoutAttendance
                Return New EmployeesWithoutAttendanceReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.AttendeesReport
                Return New AttendeesReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.AbsenteesReportInaPeriod
                Return New AbsentessInaPeriodReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EOMVacationBalancesReport
                Return New VacationEOMBalancesReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyPendingHoursReport
                Return New MonthlyPendingHoursReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyLeavesReport
                ' Class names do not always repeat the enum name or carry a Report suffix. Here
                ' MonthlyLeavesReport builds MonthlyLeaves, so searching for a class by its enum
                ' name can miss it.
                Return New MonthlyLeaves(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyOvertimeHoursReport
                Return New MonthlyOvertimeHoursReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EOMAccruedVacationBalancesReport
                Return New EOMAccruedVacationBalancesReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.ReservedVacationsByMonthReport
                Return New ReservedVacationsByMonthReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyBankPayrollReport
                ' The enum member and the class differ here: MonthlyBankPayrollReport builds
                ' BankPayrollListReport. Several branches below do the same, such as
                ' MonthlyCashPayrollReport, CityLedgerByMonth and SalaryTransferReport. When
                ' tracing a report from its ID, follow the class on the Return line, not the enum
                ' name.
                Return New BankPayrollListReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyEmployerSharesReport
                Return New MonthlyEmployerSharesReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyCashPayrollReport
                Return New CashPayrollListReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyAllowancesReport
                Return New MonthlyAllowancesReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyDeductionsReport
                Return New MonthlyDeductionsReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.DeductionEmployerShareReport
                Return New DeductionEmployerShareReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.AllowancesAndDeductionsByMonthReport
                Return New AllowancesAndDeductionsByMonthReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.YTDDeductionReport
                Return New YTDDeductionReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.SalariesByMonthReport
                Return New SalariesByMonthReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeesEligibleForAllowanceReport
                Return New EmployeesEligibleForAllowanceReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeesSubjectToDeductionReport
                Return New EmployeesSubjectToDeductionReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyWorkingDaysReport
                Return New MonthlyWorkingDaysReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyOvertimeReport
                Return New MonthlyOvertimeReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.DependantsByAge
                Return New DependantsByAge(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeeVacationDetails
                Return New EmployeeVacationDetailsReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.JournalVoucherByAccount
                Return New JournalVoucherByAccountReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyPayrollListReport
                Return New MonthlyPayRollListReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyPayRollSheetReport
                Return New MonthlyPayRollSheetReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EOMTicketCostReport
                Return New EOMTicketCostReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.SummaryEOMVacationCostByMonthReport
                Return New SummaryEOMVacationCostByMonthReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyAccruedVacationsReport
                Return New MonthlyAccruedVacationsReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.TurnOverReport
                Return New TurnOverReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.FTEByEmployeeTypeReport
                Return New FTEByEmployeeTypeReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.FTEByHourReport
                Return New FTEByHourReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.FTEByGradeReport
                Return New FTEByGradeReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.BasicSalaryVarianceReport
                Return New BasicSalaryVarianceReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.DiscrepancyByMonthReport
                Return New DiscrepancyByMonthReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.UnifiedSocialSecurity
                Return New UnifiedSocialSecurityReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyPaidVacationReport
                Return New MonthlyPaidVacationsReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.CityLedgerByMonth
                Return New MonthlyCityLedgerReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EOMVacationCostReport
                Return New EOMVacationCostReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.TerminatedMonthlySupplementReport
                Return New TerminatedMonthlySupplementReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeesWithNoSocialSecurityDeduction
                Return New EmployeesWithNoSocialSecurityDeductionReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyEmployerContributionReport
                Return New MonthlyEmployerContributionReport(ConnectionString, Source)
            ' VacationSheetReport and the next ID, VacationSheetDetailsReport, both build a
            ' VacationSheetReport with the same two arguments.
            Case Bayan.Reports.ReportEnum.VacationSheetReport
                Return New VacationSheetReport(ConnectionString, Source)
            ' The constructor gets exactly the same inputs as for VacationSheetReport, so nothing
            ' passed to it records which of the two IDs was asked for.
            Case Bayan.Reports.ReportEnum.VacationSheetDetailsReport
                Return New VacationSheetReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.AR1Report
                Return New AR1Report(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.AR2Report
                Return New AR2Report(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.AR3Report
                Return New AR3Report(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.AttendanceSheetReport
                Return New AttendanceSheetReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlySubtractiveHoursReport
                Return New MonthlySubtractiveHoursReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.AttendanceSheetDetailsreport
                Return New AttendanceSheetDetailsReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyPayRollManagementReport
                Return New MonthlyPayRollManagementReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.SalaryReviewReport
                Return New SalaryReviewReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.VacationConsumptionSummaryReport
                Return New VacationConsumptionSummaryReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.SocialSecurityMembersListReport
                Return New SocialSecurityMembersListReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.DetailedDeductionsReport
                Return New DetailedDeductionReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.SocialSecurityMonthlySubscriptionReport
                Return New SocialSecurityMonthlySubscriptionReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.SubscriptionFormReport
                Return New SocialSecuritySubscriptionFormReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.KeyHRstatisticsReport
                ' KeyHumanResourcesStatisticsReport is built from the connection string alone. For
                ' this ID the caller's Source argument has no effect. Changing its constructor to
                ' take a source would also mean changing this line.
                Return New KeyHumanResourcesStatisticsReport(ConnectionString)
            Case Bayan.Reports.ReportEnum.SocialSecurityMonthlySignatureReport
                Return New SocialSecurityMonthlySignatureReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.PayslipReport
                Return New PayslipReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyExceptionReport
                Return New MonthlyExceptionReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyAttendanceSummaryReport
                Return New MonthlyAttendanceSummaryReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyEmployeeExceptionLogReport
                Return New MonthlyEmployeeLogReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyPayrollReconciliationReport
                Return New MonthlyPayrollReconciliationReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.ChangeOfStatusReport
                Return New EmployeeChangeOfStatusReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeeLoanStatusReport
                Return New LoanStatusReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeeFreeSelectionReport
                ' The three free selection reports here also take only the connection string and
                ' drop Source. Each ID maps to its own class (HREmployeeFreeSelectionReport,
                ' PREmployeeFreeSelectionReport, TKEmployeeFreeSelectionReport), so swapping one
                ' branch for another would build a different report.
                Return New HREmployeeFreeSelectionReport(ConnectionString)
            Case Bayan.Reports.ReportEnum.PayrollEmployeeFreeSelectionReport
                Return New PREmployeeFreeSelectionReport(ConnectionString)
            Case Bayan.Reports.ReportEnum.TimeKeepingEmployeeFreeSelectionReport
                Return New TKEmployeeFreeSelectionReport(ConnectionString)
            Case Bayan.Reports.ReportEnum.MonthlyIncomeTaxCalculationReport
                Return New MonthlyIncomeTaxCalculationReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyIncomeTaxReport
                Return New MonthlyIncomeTaxReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeeBadgeReport
                Return New EmployeeBadgeReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MOLReport
                Return New MOLReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.SecurityReport
                Return New SecurityReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.PoliceReport
                Return New PoliceReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.IntellegenceReport
                Return New IntellegenceReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.AttendanceErrorLogReport
                ' The classes behind the attendance, tax and payroll custom IDs here all take the
                ' caller's Source. Two IDs whose names say custom, MonthlyPayrollListCustomReport
                ' and PayslipCustomReport, build MonthlyPayRollSheetCustomReport and
                ' PaySlipCustomReport, whose names differ from the IDs.
                Return New AttendanceErrorLogReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.PNATaxReport
                Return New PNATaxReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MonthlyPayrollListCustomReport
                Return New MonthlyPayRollSheetCustomReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.PayslipCustomReport
                Return New PaySlipCustomReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeeTransactionsReport
                Return New EmployeeTransactionsReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.HeadCountByNationalityReport
                Return New HeadCountByNationalityReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.ManningReport
                Return New ManningReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.ManningBreakdownReport
                Return New ManningBreakdownReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MenuRightsByUserReport
                Return New MenuRightsByUserReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MenuRightsByUserGroupReport
                Return New MenuRightsByUserGroupReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.MenuRightsByRoleReport
                Return New MenuRightsByRoleReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.BudgetReport
                Return New BudgetReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.IncomeTaxbyPeriod
                Return New IncomeTaxbyPeriodReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.R10Report
                Return New R10Report(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.R5Report
                Return New R5Report(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeeCertificateReport
                Return New EmployeeCertificateReprot(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.PersonnelActionForm
                Return New PersonnelActionForm(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.SalaryTransferReport
                Return New SalariesTransferReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.StatementofAccountReport
                Return New StatementOfAccountReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.CPABankPayrollList
                Return New CPABankPayrollList(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.CPACashBankList
                Return New CPACashBankList(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.CPAMonthlyAllowancesBySection
                Return New CPAMonthlyAllowancesBySection(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.CPAMonthlyDeductionsBySection
                Return New CPAMonthlyDeductionsBySection(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.GovernmentLicenceReport
                Return New GovernmentLicenceReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.EmployeeLogReport
                Return New EmployeeLogReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.PostPayrollCalculationReport
                Return New PostPayrollCalculationReport(ConnectionString, Source)

            ' From here the request reports ignore the caller's Source and always pass
            ' SourceEnum.WorkFlow. For example, GetReport(ReportEnum.VacationRequestReport, cs,
            ' SourceEnum.Setup) still returns New VacationRequestReport(cs, SourceEnum.WorkFlow).
            ' The Setup argument is simply discarded, so callers cannot build these classes with
            ' another source through this function.
            Case Bayan.Reports.ReportEnum.VacationRequestReport
                Return New VacationRequestReport(ConnectionString, SourceEnum.WorkFlow)
            ' LoanRequestReport follows the same fixed WorkFlow rule. It is a different class from
            ' LoanStatusReport, which the EmployeeLoanStatusReport ID builds with the caller's
            ' Source.
            Case Bayan.Reports.ReportEnum.LoanRequestReport
                Return New LoanRequestReport(ConnectionString, SourceEnum.WorkFlow)


            ' The landscape and portrait master page reports always get SourceEnum.Setup, whatever
            ' Source was passed. A caller that asks for either with a different source gets a
            ' Setup-built object without any notice.
            Case Bayan.Reports.ReportEnum.LandscapeMasterPageReport
                Return New LandscapeMasterPageReport(ConnectionString, SourceEnum.Setup)
            Case Bayan.Reports.ReportEnum.PortraitMasterPageReport
                Return New PortraitMasterPageReport(ConnectionString, SourceEnum.Setup)
            ' After the master page pair, the fixed WorkFlow source resumes and runs through
            ' TicketRequest. The fixed-source branches are therefore not one unbroken block: Setup
            ' sits in the middle. When adding a request report, give its source explicitly instead
            ' of copying a neighbouring branch.
            Case Bayan.Reports.ReportEnum.StatusChangeRequestReport
                Return New StatusChangeRequestReport(ConnectionString, SourceEnum.WorkFlow)
            Case Bayan.Reports.ReportEnum.WarningRequestReport
                Return New WarningRequestReport(ConnectionString, SourceEnum.WorkFlow)
            Case Bayan.Reports.ReportEnum.TerminationRequestReport
                Return New TerminationRequestReport(ConnectionString, SourceEnum.WorkFlow)
            Case Bayan.Reports.ReportEnum.SalaryadvanceRequestReport
                Return New SalaryAdvanceRequestReport(ConnectionString, SourceEnum.WorkFlow)
            Case Bayan.Reports.ReportEnum.SalaryTransferRequestReport
                Return New SalaryTransferRequestReport(ConnectionString, SourceEnum.WorkFlow)
            Case Bayan.Reports.ReportEnum.NewHireReportRequestReport
                Return New NewHireRequestReport(ConnectionString, SourceEnum.WorkFlow)
            Case Bayan.Reports.ReportEnum.PublicHolidayWorkedRequestReport
                Return New PublicHolidayWorkedRequestReport(ConnectionString, SourceEnum.WorkFlow)
            Case Bayan.Reports.ReportEnum.CustomRequestReport
                Return New CustomRequestReport(ConnectionString, SourceEnum.WorkFlow)
            Case Bayan.Reports.ReportEnum.TicketRequest
                ' TicketRequest builds a class of the same name with WorkFlow. It is separate from
                ' TicketStatementReport, which the TicketStatement ID builds with the caller's
                ' Source.
                Return New TicketRequest(ConnectionString, SourceEnum.WorkFlow)
            Case Bayan.Reports.ReportEnum.WarningReport
                ' From here branches go back to passing the caller's Source. The WarningReport ID
                ' builds the class Warning, which is separate from WarningRequestReport above.
                ' That one is always built with WorkFlow, so the two warning IDs can yield objects
                ' built with different sources.
                Return New Warning(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.RecognitionReport
                ' RecognitionReport and TrainingCourseAttendanceReport, the last mapped IDs,
                ' follow the usual pattern of connection string plus the caller's Source.
                Return New RecognitionReport(ConnectionString, Source)
            Case Bayan.Reports.ReportEnum.TrainingCourseAttendanceReport
                Return New TrainingCourseAttendanceReport(ConnectionString, Source)
            ' Any ReportID without a branch returns Nothing with no exception. This includes new
            ' enum members without a Case and integer values cast to ReportEnum that match no
            ' member. Callers must test the result for Nothing before use. Otherwise an unmapped
            ' ID shows up as a null reference wherever the result is first used, not in this
            ' function.
            Case Else
                Return Nothing
        End Select

    End Function

#End Region

End Module
End Namespace
