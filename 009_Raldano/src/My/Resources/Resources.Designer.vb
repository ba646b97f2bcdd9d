Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Raldano.Daltedex.Reports.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property A4SmallerStyle() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("A4SmallerStyle", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property A4SmallerStyleBW() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("A4SmallerStyleBW", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property AbsenteesInaPeriod() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("AbsenteesInaPeriod", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property AllowancesAndDeductionsByMonth() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("AllowancesAndDeductionsByMonth", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property AnnualBudgetDiscripencies() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("AnnualBudgetDiscripencies", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property AR1() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("AR1", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property AR2() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("AR2", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property AR3() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("AR3", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property AttendanceCards() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("AttendanceCards", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property AttendanceErrorLog() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("AttendanceErrorLog", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property AttendanceInDay() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("AttendanceInDay", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property BanksPayrollList() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("BanksPayrollList", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property BasicSalaryVariance() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("BasicSalaryVariance", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property BreakdownAverageIncomeByMonth() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("BreakdownAverageIncomeByMonth", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property CashPayrollList() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CashPayrollList", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property CPABankPayrollList() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CPABankPayrollList", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property CPACashBankList() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CPACashBankList", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property CPAMonthlyAlloawncesDeductions() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CPAMonthlyAlloawncesDeductions", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property CustomMOL() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CustomMOL", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property CustomRequest() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CustomRequest", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property DailySubtractiveHours() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("DailySubtractiveHours", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property DeductionEmployerShares() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("DeductionEmployerShares", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property DependantsByAge() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("DependantsByAge", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property DiscrepancyByMonth() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("DiscrepancyByMonth", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeeBadges() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeeBadges", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeeCertificate() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeeCertificate", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeeChangeOfStatus() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeeChangeOfStatus", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeeEducations() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeeEducations", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeeLog() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeeLog", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeePrevJobs() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeePrevJobs", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeeProfile() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeeProfile", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeeRecognition() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeeRecognition", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeesBornInAMonth() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeesBornInAMonth", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeesByAge() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeesByAge", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeesCustody() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeesCustody", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeesEligibleForAllowance() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeesEligibleForAllowance", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeeServiceYears() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeeServiceYears", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeesLastIncrease() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeesLastIncrease", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeesSubjectToADeduction() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeesSubjectToADeduction", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeesWithNoSocialSecurityDeduction() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeesWithNoSocialSecurityDeduction", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeesWithoutAttendance() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeesWithoutAttendance", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeeTransactions() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeeTransactions", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeeVacationDetails() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeeVacationDetails", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeeVacationEntitlements() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeeVacationEntitlements", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EmployeeWarning() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EmployeeWarning", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EOMAccruedVacationBalances() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EOMAccruedVacationBalances", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EOMTicketsCost() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EOMTicketsCost", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property EOMVacationsCost() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("EOMVacationsCost", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property FTEReportbyEmployeeType() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("FTEReportbyEmployeeType", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property FTEReportByGrade() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("FTEReportByGrade", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property FTEReportbyHour() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("FTEReportbyHour", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property HeadCountByAverageIncome() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("HeadCountByAverageIncome", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property HeadCountByMonth() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("HeadCountByMonth", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property HeadCountByNationality() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("HeadCountByNationality", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property IncomeTaxByPeriod() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("IncomeTaxByPeriod", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property Intellegence() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Intellegence", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property JournalVoucherbyAccount() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("JournalVoucherbyAccount", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property KeyHumanResourcesStatistics() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("KeyHumanResourcesStatistics", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property LandScapeMasterPage() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("LandScapeMasterPage", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property LandScapeMasterPage1() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("LandScapeMasterPage1", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property LandScapeSignaturesPage() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("LandScapeSignaturesPage", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property LoanRequest() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("LoanRequest", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property LoanStatus() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("LoanStatus", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property Manning() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Manning", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property ManningBreakdown() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ManningBreakdown", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MedicalInsuranceMemberShipList() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MedicalInsuranceMemberShipList", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MIMemberShipCertification() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MIMemberShipCertification", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MIMemberShipListByMonth() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MIMemberShipListByMonth", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MOL() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MOL", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyAccruedVacations() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyAccruedVacations", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyAllowances() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyAllowances", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyAttendanceSummary() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyAttendanceSummary", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyCityLedger() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyCityLedger", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyDeductions() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyDeductions", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyEmployeeLog() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyEmployeeLog", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyEmployerShares() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyEmployerShares", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyExceptionReport() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyExceptionReport", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyIncomeTax() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyIncomeTax", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyIncomeTaxCalculation() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyIncomeTaxCalculation", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyLeaves() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyLeaves", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyOvertimeHours() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyOvertimeHours", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyPaidVacations() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyPaidVacations", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyPayrollList() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyPayrollList", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyPayrollManagement() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyPayrollManagement", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyPayrollReconciliation() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyPayrollReconciliation", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyPayrollReconciliationPage2() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyPayrollReconciliationPage2", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyPayrollSheet() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyPayrollSheet", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyPendingHours() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyPendingHours", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyStaffAttendanceDetails() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyStaffAttendanceDetails", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyStaffAttendanceDetailsNewPage() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyStaffAttendanceDetailsNewPage", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyStaffAttendanceDetailsWithWorkingData() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyStaffAttendanceDetailsWithWorkingData", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyStaffAttendanceDetailsWithWorkingDataNewPage() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyStaffAttendanceDetailsWithWorkingDataNewPage", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyStaffAttendanceNew() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyStaffAttendanceNew", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyStaffAttendanceSingleCell() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyStaffAttendanceSingleCell", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyStaffAttendanceSingleCell2() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyStaffAttendanceSingleCell2", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyStaffAttendanceSingleCellWithSymbols() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyStaffAttendanceSingleCellWithSymbols", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyStaffAttendanceWithBalance() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyStaffAttendanceWithBalance", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyStaffAttendanceWithBalance2() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyStaffAttendanceWithBalance2", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlySubtractiveHours() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlySubtractiveHours", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property MonthlyWorkingDays() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("MonthlyWorkingDays", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property NewEmployees() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("NewEmployees", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property NewHireRequest() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("NewHireRequest", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property NoDataTemplate() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("NoDataTemplate", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property OverEntitlementVacationBalances() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("OverEntitlementVacationBalances", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property Overtime() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Overtime", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property Payroll_Sheet() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Payroll_Sheet", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property PaySlip() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("PaySlip", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property PaySlipD() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("PaySlipD", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property PersonnelActionForm() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("PersonnelActionForm", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property PicChkBox() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PicChkBox", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PicChkBoxNull() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PicChkBoxNull", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PNATax() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("PNATax", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property Police() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Police", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property PortalMasterPage() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("PortalMasterPage", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property PostPayrollCalculation() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("PostPayrollCalculation", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property Pre_EmployementCheckList() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Pre_EmployementCheckList", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property PublicHolidayWorkedRequest() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("PublicHolidayWorkedRequest", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property R10() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("R10", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property R5() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("R5", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property ReportStyles() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ReportStyles", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property ReportStylesBW() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ReportStylesBW", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property ReservedVacationsByMonth() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ReservedVacationsByMonth", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property ReservedVacationsByMonth1() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ReservedVacationsByMonth1", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SalariesByMonth() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SalariesByMonth", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SalariesTransfer() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SalariesTransfer", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SalaryAdvanceRequest() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SalaryAdvanceRequest", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SalaryReviewReport() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SalaryReviewReport", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SalaryTransferRequest() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SalaryTransferRequest", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property Security() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Security", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SignaturesPage() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SignaturesPage", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SmallStyleFont() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SmallStyleFont", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SmallStyleFontBW() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SmallStyleFontBW", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SocialSecurityMembersList() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SocialSecurityMembersList", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SocialSecurityMonthlyEmployerContribution() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SocialSecurityMonthlyEmployerContribution", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SocialSecurityMonthlySignature() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SocialSecurityMonthlySignature", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SocialSecurityMonthlySubscription() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SocialSecurityMonthlySubscription", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SocialSecuritySubscriptionForm() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SocialSecuritySubscriptionForm", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SocialSecurityTerminatedMonthlySupplement() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SocialSecurityTerminatedMonthlySupplement", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property StatementOfAccount() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("StatementOfAccount", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property StatusChangeRequest() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("StatusChangeRequest", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property Styles() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Styles", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property StylesBW() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("StylesBW", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property SummaryVacationCostByMonth() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("SummaryVacationCostByMonth", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property TerminatedEmployees() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TerminatedEmployees", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property TerminationRequest() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TerminationRequest", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property TicketRequest() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TicketRequest", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property TicketStatement() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TicketStatement", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property TotalTakenVacations() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TotalTakenVacations", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property TrainingCourseAttendance() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TrainingCourseAttendance", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property TurnOverForBudget() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("TurnOverForBudget", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property UnifiedSocialSecurityReport() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("UnifiedSocialSecurityReport", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property UserRights() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("UserRights", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property UserRightsCrossTab() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("UserRightsCrossTab", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property VacationConsumptionSummary() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("VacationConsumptionSummary", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property VacationCurrentBalances() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("VacationCurrentBalances", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property VacationEOMBalances() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("VacationEOMBalances", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property VacationRequest() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("VacationRequest", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property VacationSheet() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("VacationSheet", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property VacationSheetNewPage() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("VacationSheetNewPage", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property VacationStatement() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("VacationStatement", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property WarningRequest() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("WarningRequest", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property YTDDeduction() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("YTDDeduction", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
    End Module
End Namespace
