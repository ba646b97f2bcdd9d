' Shared helpers that hand report-building code the raw contents of embedded resources. The
' helpers cover master page and signature page templates chosen by ReportOrientation, color or
' black-and-white style sheets wrapped in streams, checkbox images re-encoded as JPEG bytes, a
' no-data template, and one template per ReportEnum value. Every member is Shared and keeps no
' fields, so calls need no setup and may come in any order. Each lookup reads its result from
' My.Resources on every call. The enum lookups yield Nothing when a value matches no case, so
' callers must check for Nothing before loading a template.
Imports System.IO
Imports System.Drawing.Imaging
Namespace Daltedex.Reports
''' <summary>
''' Stateless container of resource accessors; every member is Shared, so the class is used without
''' creating an instance.
''' </summary>
Public Class Functions
    ''' <summary>
    ''' Returns the master page template bytes for the given orientation. Landscape gives the
    ''' LandScapeMasterPage resource and Portrait gives PortalMasterPage. There is no Case Else, so
    ''' a value matching neither case leaves the Select without a Return, and the function returns
    ''' Nothing, the default for Byte().
    ''' </summary>
    Public Shared Function GetReportTemplates(ByVal Template As ReportOrientation) As Byte()
        ' Only the two listed orientations are matched; any other numeric value of the enum skips
        ' both branches and falls through to the implicit Nothing at End Function.
        Select Case Template
            Case ReportOrientation.Landscape
                Return My.Resources.LandScapeMasterPage

            Case ReportOrientation.Portrait
                ' The portrait master page comes from the resource named PortalMasterPage, not one
                ' named after Portrait, so renaming either the resource or this case needs both
                ' sides kept in step.
                Return My.Resources.PortalMasterPage

        End Select

    End Function
    ''' <summary>
    ''' Same orientation switch as GetReportTemplates but for the signature page templates.
    ''' Landscape gives LandScapeSignaturesPage and Portrait gives SignaturesPage. An unmatched
    ''' orientation also returns Nothing, because there is no Case Else.
    ''' </summary>
    Public Shared Function GetSignatureReportTemplate(ByVal Template As ReportOrientation) As Byte()
        Select Case Template
            Case ReportOrientation.Landscape
                ' Keep the two orientation switches parallel: a caller that picks a master page
                ' and a signature page with the same orientation expects each switch to answer for
                ' the same orientations.
                Return My.Resources.LandScapeSignaturesPage

            Case ReportOrientation.Portrait
                Return My.Resources.SignaturesPage


        End Select

    End Function
    ''' <summary>
    ''' Wraps the Styles resource bytes in a new MemoryStream on each call and returns it. A
    ''' MemoryStream built over a byte array starts at position 0 and cannot grow, so the caller can
    ''' read it immediately without seeking. The caller owns the returned stream and is the one to
    ''' dispose it.
    ''' </summary>
    Public Shared Function GetReportStyleColor() As MemoryStream
        Dim Styles As New MemoryStream(My.Resources.Styles)

        Return Styles


    End Function
    ''' <summary>
    ''' Black-and-white counterpart of GetReportStyleColor, reading StylesBW instead of Styles. Both
    ''' return a fresh, read-from-start stream, so a caller can switch between the two style sets
    ''' with a single call change.
    ''' </summary>
    Public Shared Function GetReportStyleBlackAndWhite() As MemoryStream
        Dim Styles As New MemoryStream(My.Resources.StylesBW)

        Return Styles


    End Function
    ''' <summary>
    ''' Produces the checked-box picture as JPEG bytes. The resource image is saved into an empty
    ''' MemoryStream with the JPEG encoder, and the stream contents are returned. The Using block
    ''' disposes the Image as soon as it has been encoded, so only the byte copy outlives the call.
    ''' </summary>
    Public Shared Function GetCheckBoxPic() As Byte()
        Dim objMemoryStream As New MemoryStream()
        Using objPic As System.Drawing.Image = My.Resources.PicChkBox
            ' Save writes from the stream's current position, which is 0 on a new stream, so the
            ' stream holds exactly the encoded image. JPEG is lossy, so the bytes differ from the
            ' stored image data even when the picture looks the same.
            objPic.Save(objMemoryStream, ImageFormat.Jpeg)
        End Using
        Dim arrImage(objMemoryStream.Length) As Byte
        ' ToArray copies the whole stream content regardless of the current position. The returned
        ' array length therefore equals the encoded size: a stream of 1200 bytes yields a
        ' 1200-element array, whatever arrImage held before.
        arrImage = CType(objMemoryStream.ToArray(), Byte())
        Return arrImage
    End Function
    ''' <summary>
    ''' Unchecked-box counterpart of GetCheckBoxPic, using the PicChkBoxNull resource. It goes
    ''' through the same JPEG pipeline, so both checkbox states come back in the same format and can
    ''' be swapped freely in a report.
    ''' </summary>
    Public Shared Function GetUnCheckBoxPic() As Byte()
        Dim objMemoryStream As New MemoryStream()
        Using objPic As System.Drawing.Image = My.Resources.PicChkBoxNull
            ' Encoding happens inside the Using block because the Image is disposed at End Using;
            ' moving the Save after it would operate on a disposed image.
            objPic.Save(objMemoryStream, ImageFormat.Jpeg)
        End Using
        Dim arrImage(objMemoryStream.Length) As Byte
        arrImage = CType(objMemoryStream.ToArray(), Byte())
        Return arrImage
    End Function
    ''' <summary>
    ''' Returns the NoDataTemplate resource bytes unchanged, with no orientation or report
    ''' selection. It answers the same way on every call.
    ''' </summary>
    Public Shared Function LoadEmptyReport() As Byte()

        Return My.Resources.NoDataTemplate

    End Function

    ''' <summary>
    ''' Maps a ReportEnum value to the embedded template bytes for that report. Most values map one
    ''' to one, but several cases list more than one value and share a template, and many resource
    ''' names differ from the enum names. Any value not listed reaches Case Else and yields Nothing.
    ''' </summary>
    Public Shared Function GetReprot(ByVal Report As ReportEnum) As Byte()
        Select Case Report
            ' Resource names do not always follow enum names. For example, PreviousJobs reads
            ' EmployeePrevJobs and AcademicQualifications reads EmployeeEducations, so a search by
            ' enum name alone will not find every template.
            Case ReportEnum.EmployeeProfile
                Return My.Resources.EmployeeProfile
            Case ReportEnum.EmployeesBornInAMonth
                Return My.Resources.EmployeesBornInAMonth
            Case ReportEnum.PreviousJobs
                Return My.Resources.EmployeePrevJobs
            Case ReportEnum.AcademicQualifications
                Return My.Resources.EmployeeEducations
            Case ReportEnum.NewEmployees
                Return My.Resources.NewEmployees
            Case ReportEnum.TerminatedEmployees
                Return My.Resources.TerminatedEmployees
            Case ReportEnum.PreEmployementChecklist
                Return My.Resources.Pre_EmployementCheckList
            Case ReportEnum.EmployeesCustody
                Return My.Resources.EmployeesCustody
            ' MemberShipList resolves to the MedicalInsuranceMemberShipList template, while
            ' MIMemberShiplistByMonth further down has its own separate resource.
            Case ReportEnum.MemberShipList
                Return My.Resources.MedicalInsuranceMemberShipList
            Case ReportEnum.HeadCountByAverageIncome
                Return My.Resources.HeadCountByAverageIncome
            Case ReportEnum.TicketStatement
                Return My.Resources.TicketStatement
            Case ReportEnum.BreakdownAverageIncomeByMonth
                Return My.Resources.BreakdownAverageIncomeByMonth
            Case ReportEnum.MIMemberShiplistByMonth
                Return My.Resources.MIMemberShipListByMonth
            Case ReportEnum.VacationStatement
                Return My.Resources.VacationStatement
            Case ReportEnum.MIMemberShipCertification
                Return My.Resources.MIMemberShipCertification
            Case ReportEnum.HeadCountByMonth
                Return My.Resources.HeadCountByMonth
            Case ReportEnum.EmployeesByAge
                Return My.Resources.EmployeesByAge
            Case ReportEnum.EmployeesLastIncrease
                Return My.Resources.EmployeesLastIncrease
            Case ReportEnum.EmployeeServiceYears
                Return My.Resources.EmployeeServiceYears
            Case ReportEnum.VacationCurrentBalances
                Return My.Resources.VacationCurrentBalances
            Case ReportEnum.EmployeeVacationEntitlements
                Return My.Resources.EmployeeVacationEntitlements
            Case ReportEnum.OverEntitlementVacationBalances
                Return My.Resources.OverEntitlementVacationBalances
            Case ReportEnum.TotalTakenVacations
                Return My.Resources.TotalTakenVacations
            Case ReportEnum.AttendanceCards
                Return My.Resources.AttendanceCards
            Case ReportEnum.EmployeesWithoutAttendance
                Return My.Resources.EmployeesWithoutAttendance
            Case ReportEnum.AttendanceInDay
                Return My.Resources.AttendanceInDay
            Case ReportEnum.AbsenteesInaPeriod
                Return My.Resources.AbsenteesInaPeriod
            Case ReportEnum.VacationEOMBalances
                Return My.Resources.VacationEOMBalances
            Case ReportEnum.MonthlyPendingHours
                Return My.Resources.MonthlyPendingHours
            Case ReportEnum.MonthlyLeaves
                Return My.Resources.MonthlyLeaves
            Case ReportEnum.MonthlyOvertimeHours
                Return My.Resources.MonthlyOvertimeHours
            Case ReportEnum.EOMAccruedVacationBalances
                Return My.Resources.EOMAccruedVacationBalances
            Case ReportEnum.ReservedVacationsByMonth
                Return My.Resources.ReservedVacationsByMonth
            Case ReportEnum.BanksPayrollList
                Return My.Resources.BanksPayrollList
            Case ReportEnum.MonthlyEmployerShares
                Return My.Resources.MonthlyEmployerShares
            Case ReportEnum.CashPayrollList
                Return My.Resources.CashPayrollList
            ' MonthlyAllow reads the MonthlyAllowances resource. Allow_and_Deduct_By_Month and the
            ' CPA variants use different templates, so these allowance reports do not share
            ' layout.
            Case ReportEnum.MonthlyAllow
                Return My.Resources.MonthlyAllowances
            Case ReportEnum.MonthlyDeductions
                Return My.Resources.MonthlyDeductions
            Case ReportEnum.DeductionEmployerShares
                Return My.Resources.DeductionEmployerShares
            Case ReportEnum.Allow_and_Deduct_By_Month
                Return My.Resources.AllowancesAndDeductionsByMonth
            Case ReportEnum.YTDDeduction
                Return My.Resources.YTDDeduction
            Case ReportEnum.SalariesByMonth
                Return My.Resources.SalariesByMonth
            Case ReportEnum.EmployeesEligibleForAllowanc
                Return My.Resources.EmployeesEligibleForAllowance
            Case ReportEnum.EmployeeSubjectToADeduction
                Return My.Resources.EmployeesSubjectToADeduction
            Case ReportEnum.MonthlyWorkingDays
                Return My.Resources.MonthlyWorkingDays
            Case ReportEnum.Overtime
                Return My.Resources.Overtime
            Case ReportEnum.DependantsByAge
                Return My.Resources.DependantsByAge
            Case ReportEnum.EmployeeVacationDetails
                Return My.Resources.EmployeeVacationDetails
            Case ReportEnum.JournalVoucherbyAccount
                Return My.Resources.JournalVoucherbyAccount
            Case ReportEnum.MonthlyPayrollList
                Return My.Resources.MonthlyPayrollList
            Case ReportEnum.MonthlyPayrollSheet
                Return My.Resources.MonthlyPayrollSheet
            Case ReportEnum.EOMTicketsCost
                Return My.Resources.EOMTicketsCost
            Case ReportEnum.SummaryVacationCostByMonth
                Return My.Resources.SummaryVacationCostByMonth
            ' MonthlyAccrure reads MonthlyAccruedVacations. Neither this template nor
            ' EOMAccruedVacationBalances is shared with the other.
            Case ReportEnum.MonthlyAccrure
                Return My.Resources.MonthlyAccruedVacations
            Case ReportEnum.TurnOverForBudget
                Return My.Resources.TurnOverForBudget
            Case ReportEnum.FTEReportbyEmployeeType
                Return My.Resources.FTEReportbyEmployeeType
            Case ReportEnum.FTEReportbyHour
                Return My.Resources.FTEReportbyHour
            Case ReportEnum.FTEReportByGrade
                Return My.Resources.FTEReportByGrade
            Case ReportEnum.BasicSalaryVariance
                Return My.Resources.BasicSalaryVariance
            Case ReportEnum.DiscrepancyByMonth
                Return My.Resources.DiscrepancyByMonth
            Case ReportEnum.UnifiedSocialSecurityReport
                Return My.Resources.UnifiedSocialSecurityReport
            Case ReportEnum.MonthlyPaidVacations
                Return My.Resources.MonthlyPaidVacations
            ' MonthlyCityLedger and MonthlyCityLedgerReportHTML receive identical bytes, so
            ' editing the MonthlyCityLedger resource changes both reports at once.
            Case ReportEnum.MonthlyCityLedger, ReportEnum.MonthlyCityLedgerReportHTML
                Return My.Resources.MonthlyCityLedger
            Case ReportEnum.EOMVacationsCost
                Return My.Resources.EOMVacationsCost
            Case ReportEnum.SocialSecurityTerminatedMonthlySupplement
                Return My.Resources.SocialSecurityTerminatedMonthlySupplement
            Case ReportEnum.EmployeesWithNoSocialSecurityDeduction
                Return My.Resources.EmployeesWithNoSocialSecurityDeduction
            Case ReportEnum.SocialSecurityMonthlyEmployerContribution
                Return My.Resources.SocialSecurityMonthlyEmployerContribution
            Case ReportEnum.VacationSheet
                Return My.Resources.VacationSheet
            Case ReportEnum.VacationSheetNewPage
                Return My.Resources.VacationSheetNewPage
            Case ReportEnum.AR1
                Return My.Resources.AR1
            Case ReportEnum.AR2
                Return My.Resources.AR2
            ' The enum member is spelled Ar3 while the resource is AR3. Keep the casing as it
            ' stands when adding neighbouring AR cases.
            Case ReportEnum.Ar3
                Return My.Resources.AR3
            Case ReportEnum.MonthlyStaffAttendanceSingleCell
                Return My.Resources.MonthlyStaffAttendanceSingleCell
            Case ReportEnum.MonthlyStaffAttendanceSingleCell2
                Return My.Resources.MonthlyStaffAttendanceSingleCell2
            Case ReportEnum.MonthlyStaffAttendanceSingleCellWithSymbols
                Return My.Resources.MonthlyStaffAttendanceSingleCellWithSymbols
            Case ReportEnum.MonthlyStaffAttendanceWithBalance
                Return My.Resources.MonthlyStaffAttendanceWithBalance
            Case ReportEnum.MonthlyStaffAttendanceWithBalance2
                Return My.Resources.MonthlyStaffAttendanceWithBalance2
            Case ReportEnum.MonthlyStaffAttendanceNew
                Return My.Resources.MonthlyStaffAttendanceNew
            Case ReportEnum.MonthlySubtractiveHours
                Return My.Resources.MonthlySubtractiveHours
            Case ReportEnum.MonthlyStaffAttendanceDetails
                Return My.Resources.MonthlyStaffAttendanceDetails
            Case ReportEnum.MonthlyStaffAttendanceDetailsNewPage
                Return My.Resources.MonthlyStaffAttendanceDetailsNewPage
            Case ReportEnum.MonthlyStaffAttendanceDetailsWithWorkingData
                Return My.Resources.MonthlyStaffAttendanceDetailsWithWorkingData
            Case ReportEnum.MonthlyStaffAttendanceDetailsWithWorkingDataNewPage
                Return My.Resources.MonthlyStaffAttendanceDetailsWithWorkingDataNewPage
            Case ReportEnum.MonthlyPayrollManagement
                Return My.Resources.MonthlyPayrollManagement
            Case ReportEnum.SalaryReviewReport
                Return My.Resources.SalaryReviewReport
            Case ReportEnum.VacationConsumptionSummary
                Return My.Resources.VacationConsumptionSummary
            ' Both the plain and the by-month members list values return the same
            ' SocialSecurityMembersList template; this switch gives no way to tell them apart.
            Case ReportEnum.SocialSecurityMembersList, ReportEnum.SocialSecurityMembersListByMonth
                Return My.Resources.SocialSecurityMembersList
            ' MonthlySubscription reads the resource prefixed SocialSecurity, unlike most cases,
            ' where the enum and resource names match.
            Case ReportEnum.MonthlySubscription
                Return My.Resources.SocialSecurityMonthlySubscription
            Case ReportEnum.SocialSecuritySubscriptionForm
                Return My.Resources.SocialSecuritySubscriptionForm
            Case ReportEnum.KeyHumanResourcesStatistics
                Return My.Resources.KeyHumanResourcesStatistics
            Case ReportEnum.SocialSecurityMonthlySignature
                Return My.Resources.SocialSecurityMonthlySignature
            Case ReportEnum.PaySlipD
                Return My.Resources.PaySlipD
            Case ReportEnum.MonthlyExceptionReport
                Return My.Resources.MonthlyExceptionReport
            Case ReportEnum.MonthlyAttendanceSummary
                Return My.Resources.MonthlyAttendanceSummary
            Case ReportEnum.MonthlyEmployeeLog
                Return My.Resources.MonthlyEmployeeLog
            Case ReportEnum.MonthlyPayrollReconciliation
                Return My.Resources.MonthlyPayrollReconciliation
            Case ReportEnum.LoanStatus
                Return My.Resources.LoanStatus
            Case ReportEnum.MonthlyIncomeTaxCalculation
                Return My.Resources.MonthlyIncomeTaxCalculation
            Case ReportEnum.EmployeeChangeOfStatus
                Return My.Resources.EmployeeChangeOfStatus
            Case ReportEnum.MonthlyIncomeTax
                Return My.Resources.MonthlyIncomeTax
            Case ReportEnum.EmployeeBadges
                Return My.Resources.EmployeeBadges
            Case ReportEnum.MOL
                Return My.Resources.MOL
            Case ReportEnum.Security
                Return My.Resources.Security
            Case ReportEnum.Police
                Return My.Resources.Police
            Case ReportEnum.Intellegence
                Return My.Resources.Intellegence
            Case ReportEnum.AttendanceErrorLog
                Return My.Resources.AttendanceErrorLog
            ' Two payroll-calculation values read resources with unrelated names:
            ' MonthlyPensionCalculation gets PNATax and MonthlyPayrollCalculation gets
            ' Payroll_Sheet.
            Case ReportEnum.MonthlyPensionCalculation
                Return My.Resources.PNATax
            Case ReportEnum.MonthlyPayrollCalculation
                Return My.Resources.Payroll_Sheet
            Case ReportEnum.PaySlip
                Return My.Resources.PaySlip
            Case ReportEnum.EmployeeTransactions
                Return My.Resources.EmployeeTransactions
            Case ReportEnum.MonthlyPayrollReconciliationPage2
                Return My.Resources.MonthlyPayrollReconciliationPage2
            Case ReportEnum.HeadCountByNationality
                Return My.Resources.HeadCountByNationality
            Case ReportEnum.Manning
                Return My.Resources.Manning
            Case ReportEnum.ManningBreakdown
                Return My.Resources.ManningBreakdown
            ' Three values, UserRights, PortalUsers and UserAdmin, all receive the UserRights
            ' template, so a layout change there affects all three reports.
            Case ReportEnum.UserRights, ReportEnum.PortalUsers, ReportEnum.UserAdmin
                Return My.Resources.UserRights
            ' PortalAdmin, UserRightsCrossTab and PortalCrossTab share the UserRightsCrossTab
            ' template. Note that PortalAdmin pairs with the cross-tab layout, while PortalUsers
            ' above pairs with the plain UserRights layout.
            Case ReportEnum.PortalAdmin, ReportEnum.UserRightsCrossTab, ReportEnum.PortalCrossTab
                Return My.Resources.UserRightsCrossTab
            Case ReportEnum.AnnualBudgetDiscripencies
                Return My.Resources.AnnualBudgetDiscripencies
            Case ReportEnum.IncomeTaxByPeriod
                Return My.Resources.IncomeTaxByPeriod
            Case ReportEnum.R10
                Return My.Resources.R10
            Case ReportEnum.R5
                Return My.Resources.R5
            Case ReportEnum.EmployeeCertificate
                Return My.Resources.EmployeeCertificate
            Case ReportEnum.SalariesTransfer
                Return My.Resources.SalariesTransfer
            Case ReportEnum.StatementOfAccount
                Return My.Resources.StatementOfAccount
            Case ReportEnum.PersonnelActionForm
                Return My.Resources.PersonnelActionForm
            Case ReportEnum.CPABankPayrollList
                Return My.Resources.CPABankPayrollList
            Case ReportEnum.CPACashBankList
                Return My.Resources.CPACashBankList
            ' Both CPA allowance-and-deduction values return the CPAMonthlyAlloawncesDeductions
            ' resource, spelled as it stands; renaming it requires this reference to change too.
            Case ReportEnum.CPAMonthlyAllowancesAndDeductionsByMonth, ReportEnum.CPAAllowAndDeductByMonth
                Return My.Resources.CPAMonthlyAlloawncesDeductions
            Case ReportEnum.CustomMOL
                Return My.Resources.CustomMOL
            ' EmployeeLogTA reads the EmployeeLog resource. MonthlyEmployeeLog, earlier in the
            ' switch, has its own MonthlyEmployeeLog template, so the two log reports can diverge.
            Case ReportEnum.EmployeeLogTA
                Return My.Resources.EmployeeLog
            ' PostPayroll maps to PostPayrollCalculation, which is separate from the
            ' MonthlyPayrollCalculation case that uses Payroll_Sheet.
            Case ReportEnum.PostPayroll
                Return My.Resources.PostPayrollCalculation
            ' The request values from here through TicketRequest each have a template of the same
            ' name, so adding a request type follows the same one-line pattern.
            Case ReportEnum.VacationRequest
                Return My.Resources.VacationRequest
            Case ReportEnum.LoanRequest
                Return My.Resources.LoanRequest
            Case ReportEnum.StatusChangeRequest
                Return My.Resources.StatusChangeRequest
            Case ReportEnum.WarningRequest
                Return My.Resources.WarningRequest
            Case ReportEnum.TerminationRequest
                Return My.Resources.TerminationRequest
            Case ReportEnum.SalaryAdvanceRequest
                Return My.Resources.SalaryAdvanceRequest
            Case ReportEnum.SalaryTransferRequest
                Return My.Resources.SalaryTransferRequest
            Case ReportEnum.NewHireRequest
                Return My.Resources.NewHireRequest
            Case ReportEnum.PublicHolidayWorkedRequest
                Return My.Resources.PublicHolidayWorkedRequest
            Case ReportEnum.CustomRequest
                Return My.Resources.CustomRequest
            Case ReportEnum.TicketRequest
                Return My.Resources.TicketRequest
            Case ReportEnum.EmployeeWarning
                Return My.Resources.EmployeeWarning
            Case ReportEnum.TrainingCourseAttendance
                Return My.Resources.TrainingCourseAttendance
            Case ReportEnum.EmployeeRecognition
                Return My.Resources.EmployeeRecognition
            ' Any ReportEnum value without a Case above returns Nothing. A new enum member
            ' therefore needs its own Case here, or callers receive Nothing for it.
            Case Else
                Return Nothing
        End Select

    End Function
End Class

End Namespace
