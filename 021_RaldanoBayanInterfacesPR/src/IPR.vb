Imports System.ServiceModel
Imports Raldano.Bayan.Entities

''' <summary>
''' Payroll service contract of the Bayan line. The PR business class implements these members;
''' the last group is reached through GetPR(). Only members that carry OperationContract are
''' service operations.
''' </summary>
<ServiceContract()>
Public Interface IPR

    ''' <summary>
    ''' Takes the Employee, PayrollMonth and MonthlyPayroll entities themselves rather than cluster,
    ''' property and employee codes, so the caller must load them before calling; Commit is a
    ''' trailing flag shared with many write operations here.
    ''' </summary>
    <OperationContract()>
    Sub CalculateCurrentEmployeeSalaryTransfers(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal EmployeeMonthlyPayroll As MonthlyPayroll, ByVal Commit As Boolean)

    ''' <summary>
    ''' Same entity inputs as the current-employee variant, plus TerminationBankBranchCode as a
    ''' plain string beside them.
    ''' </summary>
    <OperationContract()>
    Sub CalculateTerminatedEmployeeSalaryTransfers(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal EmployeeMonthlyPayroll As MonthlyPayroll, ByVal TerminationBankBranchCode As String, ByVal Commit As Boolean)

    ''' <summary>
    ''' Returns an IQueryable, so the query is deferred: nothing runs until it is enumerated, and
    ''' any filter the caller adds becomes part of that query.
    ''' </summary>
    <OperationContract()>
    Function GetRecurringDeductions(ClusterCode As String, PropertyCode As String) As IQueryable(Of Deduction)

    ''' <summary>
    ''' Scoped by cluster, property and employee number, the same triple that locates one employee
    ''' in most operations of this contract.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeDeductions(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeDeduction)

    ''' <summary>
    ''' Returns AllowanceIncomeTaxDetails rows for one employee, a different view type from the
    ''' IncomeTaxDetails object the next operation writes.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeAllowancesForTaxExmption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.EmployeeProfile.AllowanceIncomeTaxDetails)

    ''' <summary>
    ''' Takes only the view object, with no cluster, property or employee arguments, so anything
    ''' that identifies the employee has to travel inside that object.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeProfileIncomeTaxDetails(ByVal EmployeeIncomeTaxDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.IncomeTaxDetails)

    ''' <summary>
    ''' Returns the MainDetails view that UpdateEmployeeProfileMainDetails accepts, so a caller can
    ''' read it, edit it and pass the same object back.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeProfileMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.MainDetails

    ''' <summary>
    ''' The view is the only argument, so the identifying values it carried when it was read must
    ''' still be in it when it is sent back.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeProfileMainDetails(ByVal EmployeeMainDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.MainDetails)

    ''' <summary>
    ''' Read half of a read-edit-write pair with UpdateEmployeeProfileMiscellaneousDetails, which
    ''' takes the same MiscellaneousDetails type.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeProfileMiscellaneousDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.MiscellaneousDetails

    <OperationContract()>
    Sub UpdateEmployeeProfileMiscellaneousDetails(ByVal EmployeeMiscellaneousDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.MiscellaneousDetails)

    ''' <summary>
    ''' Unlike the profile updates, this one takes the identifying codes as separate arguments and a
    ''' list of HR SalaryTransfer views, so one call covers a whole employee's transfer list.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeSalaryTransfers(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SalaryTransfers As System.Collections.Generic.List(Of Entities.Extensions.Views.HR.EmployeeProfile.SalaryTransfer))

    ''' <summary>
    ''' Returns the ServiceChargeDetails type that UpdateEmployeeProfileServiceChargeDetails takes
    ''' back.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeProfileServiceChargeDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.ServiceChargeDetails

    <OperationContract()>
    Sub UpdateEmployeeProfileServiceChargeDetails(ByVal EmployeeServiceChargeDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.ServiceChargeDetails)

    <OperationContract()>
    Function GetEmployeeProfileSocialSecurityDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.SocialSecurityDetails

    ''' <summary>
    ''' Returns a Decimal whose type matches the SocialSecuritySalary argument of
    ''' GetEmployeeCalculatedSocialSecurityShares, so its result can be passed straight into that
    ''' call.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeCalculatedSocialSecuritySalary(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SocialSecurityMember As Boolean) As Decimal

    ''' <summary>
    ''' Despite its name this is a Sub: its two results come back through the ByRef parameters
    ''' EmployeeShare and EmployerShare, which a service call returns to the caller in the reply
    ''' message.
    ''' </summary>
    <OperationContract()>
    Sub GetEmployeeCalculatedSocialSecurityShares(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SocialSecuritySalary As Decimal, ByVal SocialSecurityMember As Boolean, ByRef EmployeeShare As Decimal, ByRef EmployerShare As Decimal)

    ''' <summary>
    ''' Declared without ByVal, which in Visual Basic still means the argument is passed by value.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeProfileSocialSecurityDetails(EmployeeSocialSecurityDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.SocialSecurityDetails)

    ''' <summary>
    ''' PayMonth is a string key here, while several other operations take a PayrollMonth entity
    ''' instead.
    ''' </summary>
    <OperationContract()>
    Function GetMonthClosureMainDetailsView(ClusterCode As String, PropertyCode As String, PayMonth As String) As Entities.Extensions.Views.Payroll.MonthClosure.MainDetails

    ''' <summary>
    ''' UserID is an Integer, while other operations identify the acting user by a login property
    ''' code and employee number pair.
    ''' </summary>
    <OperationContract()>
    Sub StartMonthClosure(ClusterCode As String, PropertyCode As String, PayMonth As String, BackupDatabase As Boolean, UserID As Integer)

    ''' <summary>
    ''' Takes the PayrollMonth entity and a Commit flag but no cluster or property codes, so any
    ''' scoping must come from the entity.
    ''' </summary>
    <OperationContract()>
    Sub ArchivedTerminatedEmployees(PayrollMonth As PayrollMonth, Commit As Boolean)

    <OperationContract()>
    Function GetEmployeesForPrepayments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As System.Collections.Generic.List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' PrepaymentID links this call to GetEmployeePrepaymentCalculationDetails and
    ''' DeleteEmployeePrepayment, which take the same Integer identifier.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollMonthsForPrepaymentCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer) As System.Collections.Generic.List(Of PayrollMonth)

    ''' <summary>
    ''' Here the month is a PayMonth-style string named PayrollMonth, not the PayrollMonth entity
    ''' used elsewhere under that name.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeePrepaymentCalculationDetails(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer, ByVal PayrollMonth As String) As Entities.Extensions.Views.Payroll.Precalculation.Prepayment.CalculationDetails

    <OperationContract()>
    Function GetEmployeePrepaymentsViewByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayrollMonth As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.MainDetails)

    ''' <summary>
    ''' Takes a list of PrepaymentVacation views and returns nothing, so the new PrepaymentID is not
    ''' returned to the caller by this call.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeePrepayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PrepaymentVacationsList As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.PrepaymentVacation), ByVal UserID As Integer)

    <OperationContract()>
    Sub DeleteEmployeePrepayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer, ByVal UserID As Integer)

    ''' <summary>
    ''' Takes the CalculationDetails type that GetEmployeePrepaymentCalculationDetails returns,
    ''' making the two a read-edit-save pair.
    ''' </summary>
    <OperationContract()>
    Sub SaveEmployeePrepaymentCalculation(ByVal PrepaymentCalculationDetails As Entities.Extensions.Views.Payroll.Precalculation.Prepayment.CalculationDetails)

    <OperationContract()>
    Function GetPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As PayrollMonth

    ''' <summary>
    ''' Keyed by a Date rather than a PayMonth string, for callers that hold a month's first date
    ''' instead of its code.
    ''' </summary>
    <OperationContract()>
    Function GetPerviousPayrollMonthByFirstDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonthFirstDate As Date) As PayrollMonth

    <OperationContract()>
    Function GetMonthlyPayrollAllowances(ClusterCode As String, PropertyCode As String) As IQueryable(Of MonthlyPayrollAllowance)

    ''' <summary>
    ''' PayMonth and ForMonth are separate keys, so one allowance row is picked by both months
    ''' together with the allowance code and employee number.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyPayrollAllowance(ClusterCode As String, PropertyCode As String, PayMonth As String, ForMonth As String, AllowanceCode As String, EmployeeNumber As String) As MonthlyPayrollAllowance

    ''' <summary>
    ''' Derives off days from RegularDays; both are Decimal, matching the RegularDays and OffDays
    ''' arguments of the casual sheet insert and update.
    ''' </summary>
    <OperationContract()>
    Function GetCasualOffDays(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, RegularDays As Decimal) As Decimal

    ''' <summary>
    ''' Insert and update share exactly the same parameter list, so the amounts written are whatever
    ''' the caller computed; MonthlyBasicSalary and ServiceChargeAmount are passed in beside the
    ''' rates they relate to.
    ''' </summary>
    <OperationContract()>
    Sub InsertMonthlyPayrollCasualSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, DailyRate As Decimal, RegularDays As Decimal, OffDays As Decimal, MonthlyBasicSalary As Decimal, ServiceChargeDailyRate As Decimal, ServiceChargeAmount As Decimal, Commit As Boolean)

    <OperationContract()>
    Sub UpdateMonthlyPayrollCasualSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, DailyRate As Decimal, RegularDays As Decimal, OffDays As Decimal, MonthlyBasicSalary As Decimal, ServiceChargeDailyRate As Decimal, ServiceChargeAmount As Decimal, Commit As Boolean)

    <OperationContract()>
    Function GetCityLedger(ClusterCode As String, Propertycode As String, PayMonth As String, DocumentNumber As String, EmployeeNumber As String) As MonthlyPayrollCityLedger

    <OperationContract()>
    Sub InsertCityLedger(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String, EmployeeNumber As String, Amount As Decimal, Notes As String, Commit As Boolean)

    ''' <summary>
    ''' Takes both OriginalEmployeeNumber and NewEmployeeNumber, so the row is located by the
    ''' original value while the new one may differ from it.
    ''' </summary>
    <OperationContract()>
    Sub UpdateCityLedger(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String, OriginalEmployeeNumber As String, NewEmployeeNumber As String, NewAmount As Decimal, NewNotes As String, Commit As Boolean)

    <OperationContract()>
    Sub DeleteCityLedger(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String, EmployeeNumber As String, Commit As Boolean)

    ''' <summary>
    ''' Employees is a Dictionary, so each String key can appear only once; repeated keys in an
    ''' imported sheet have to be merged before the dictionary is built, since adding a duplicate
    ''' key throws.
    ''' </summary>
    <OperationContract()>
    Function ImportCityLedgerSheet(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String, PayMonth As String, DocumentNumber As String, CurrencyCode As String, EmployeeTypesCode As String, EmployeeStateCode As String, Employees As Dictionary(Of String, Decimal)) As List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger)

    ''' <summary>
    ''' Takes EmployeeTypes as a List(Of String), whereas ImportCityLedgerSheet takes its employee
    ''' types as a single String.
    ''' </summary>
    <OperationContract()>
    Function GetCityLedgerSheetViewByDocumentNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String, UserID As Integer, CurrencyCode As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger)

    <OperationContract()>
    Function GetNonRecurringDeductions(ClusterCode As String, PropertyCode As String) As System.Linq.IQueryable(Of Deduction)

    ''' <summary>
    ''' Filters by lists of deduction codes and employee types, plus currency, user and employee
    ''' state.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyDeductionsSheet(ClusterCode As String, Propertycode As String, PayMonth As String, CurrencyCode As String, UserID As Integer, DeductionList As List(Of String), EmployeeTypeList As List(Of String), EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Deduction)

    ''' <summary>
    ''' Updates one sheet row per call, unlike the import below, which takes and returns whole
    ''' lists.
    ''' </summary>
    <OperationContract()>
    Sub UpdateMonthlyDeductionSheet(MonthlyDeductionSheet As Entities.Extensions.Views.Payroll.Sheets.Deduction, Commit As Boolean)

    ''' <summary>
    ''' Deductions and EmployeeTypeList are single Strings here, while the matching read operation
    ''' takes both as List(Of String).
    ''' </summary>
    <OperationContract()>
    Function ImportMonthlyDeductionSheet(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String, Paymonth As String, CurrencyCode As String, Deductions As String, EmployeeTypeList As String, EmployeeStateCode As String, EmployeesDeductions As List(Of Entities.Extensions.Views.Payroll.Sheets.Deduction)) As List(Of Entities.Extensions.Views.Payroll.Sheets.Deduction)

    <OperationContract()>
    Function GetMonthlyLaborSheetViewByEmployeeNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Sheets.Labor

    <OperationContract()>
    Function GetEmployeesForLaborSheet(ClusterCode As String, PropertyCode As String, UserID As Integer, CurrencyCode As String, EmployeeStateCode As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' RegularPay, ExtraPay and TotalPay are passed in alongside the rates and hours they relate
    ''' to, so the caller supplies the derived amounts as well as the inputs.
    ''' </summary>
    <OperationContract()>
    Sub InsertMonthlyPayrollLaborSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, HourlyRate As Decimal, RegularHours As Decimal, OffHours As Decimal, RegularPay As Decimal, ExtraHoursRate As Decimal, ExtraHours As Decimal, ExtraPay As Decimal, TotalPay As Decimal, Commit As Boolean)

    <OperationContract()>
    Sub UpdateMonthlyPayrollLaborSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, HourlyRate As Decimal, RegularHours As Decimal, OffHours As Decimal, RegularPay As Decimal, ExtraHoursRate As Decimal, ExtraHours As Decimal, ExtraPay As Decimal, TotalPay As Decimal, Commit As Boolean)

    ''' <summary>
    ''' Delete needs only the four keys that locate a labor sheet row plus Commit.
    ''' </summary>
    <OperationContract()>
    Sub DeleteMonthlyPayrollLaborSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, Commit As Boolean)

    <OperationContract()>
    Function GetLoan(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer) As Loan

    <OperationContract()>
    Function GetTotalLoanCashPaymentInCurrentMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer) As Decimal

    ''' <summary>
    ''' One of two schedule builders; this one is driven by a fixed MonthlyInstallmentAmount, the
    ''' other by a LoanMonths count, both starting from FirstInstallmentMonth.
    ''' </summary>
    <OperationContract()>
    Function GetLoanScheduledInstallmentsByMonthlyAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal FirstInstallmentMonth As String, ByVal LoanAmount As Decimal, ByVal MonthlyInstallmentAmount As Decimal) As List(Of LoanInstallment)

    <OperationContract()>
    Function GetLoanScheduledInstallmentsByLoanMonths(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal FirstInstallmentMonth As String, ByVal LoanAmount As Decimal, ByVal LoanMonths As Integer) As List(Of LoanInstallment)

    ''' <summary>
    ''' A Sub with no return value and no ByRef parameter, so apart from side effects its only way
    ''' to report a rejected amount to the caller is a fault.
    ''' </summary>
    <OperationContract()>
    Sub ValidateEmployeeLoanAmount(ClusterCode As String, PropertyCode As String, ByVal EmployeeNumber As String, ByVal LoanAmount As Decimal)

    <OperationContract()>
    Sub DeleteLoan(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer)

    ''' <summary>
    ''' Takes an existing installment list with MonthShifts and FirstPayMonth and returns a List(Of
    ''' LoanInstallment), so callers should use the returned list as the shifted schedule.
    ''' </summary>
    <OperationContract()>
    Function ShiftLoanInstallments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanInstallments As List(Of LoanInstallment), ByVal MonthShifts As Integer, ByVal FirstPayMonth As String) As List(Of LoanInstallment)

    ''' <summary>
    ''' Like ValidateEmployeeLoanAmount, it returns nothing, so a rejected date can only reach the
    ''' caller as a fault.
    ''' </summary>
    <OperationContract()>
    Sub ValidateAdvanceSalaryRequestDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AdvanceDate As Date)

    ''' <summary>
    ''' RequestID and the LoanRequest object are both passed, so the request identifier is supplied
    ''' separately from the request body.
    ''' </summary>
    <OperationContract()>
    Sub PostLoanRequest(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal RequestID As Integer, ByVal LoanRequest As Entities.Extensions.WFRequests.LoanRequest, ByVal Commit As Boolean)

    <OperationContract()>
    Sub PostAdvanceSalaryRequest(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal RequestID As Integer, ByVal AdvanceSalaryRequest As Entities.Extensions.WFRequests.SalaryAdvanceRequest, ByVal Commit As Boolean)

    ''' <summary>
    ''' View and create come in pairs for each voucher kind; the create calls take the login
    ''' employee's property code and number rather than a UserID.
    ''' </summary>
    <OperationContract()>
    Function GetAccrualTicketVoucherView(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails)

    <OperationContract()>
    Sub CreateAccrualTicketVoucher(ClusterCode As String, PropertyCode As String, PayMonth As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)

    ''' <summary>
    ''' Returns AccrualVacation rows, a different view type from the MainDetails rows of the other
    ''' voucher views.
    ''' </summary>
    <OperationContract()>
    Function GetAccrualVacationVoucherView(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.AccrualVacation)

    <OperationContract()>
    Sub CreateAccrualVacationVoucher(ClusterCode As String, PropertyCode As String, PayMonth As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)

    ''' <summary>
    ''' Adds VoucherTypeCode to the usual cluster, property and month keys, so one operation serves
    ''' several voucher types.
    ''' </summary>
    <OperationContract()>
    Function GetBOVoucherView(ClusterCode As String, PropertyCode As String, PayMonth As String, VoucherTypeCode As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails)

    <OperationContract()>
    Function GetHeadCountVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails)

    <OperationContract()>
    Sub CreateHeadCountVoucher(ClusterCode As String, PropertyCode As String, PayMonth As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)

    <OperationContract()>
    Function GetPayrollVoucherView(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.Payroll)

    ''' <summary>
    ''' This and the vacation variant return the same PayrollDifference type; they differ only in
    ''' which side the payroll voucher is compared with.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollVoucherDifferenceViewAgainstEmployee(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.PayrollDifference)

    <OperationContract()>
    Function GetPayrollVoucherDifferenceViewAgainstVacation(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.PayrollDifference)

    ''' <summary>
    ''' Returns an enumeration rather than a Boolean, so the answer can say which kind of difference
    ''' exists, not only whether one does.
    ''' </summary>
    <OperationContract()>
    Function PayrollVoucherDifferenceExist(ClusterCode As String, PropertyCode As String, PayMonth As String) As Entities.Extensions.Constants.BOPayrollVoucherDifferenceTypes

    <OperationContract()>
    Sub CreatePayrollVoucher(ClusterCode As String, PropertyCode As String, PayMonth As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)

    <OperationContract()>
    Function GetPayrollCalculationEmployeesView(ClusterCode As String, PropertyCode As String, PayMonth As String, UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails)

    ''' <summary>
    ''' Same result as GetPayrollCalculationEmployeesView, narrowed by an additional UnitID.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollCalculationEmployeesViewByAdminUnit(ClusterCode As String, PropertyCode As String, PayMonth As String, UserID As Integer, UnitID As Integer) As List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails)

    <OperationContract()>
    Function GetPayrollCalculationServiceChargeDetailsView(ClusterCode As String, PropertyCode As String, PayMonth As String) As Entities.Extensions.Views.Payroll.Calculation.Month.ServiceChargeDetails

    <OperationContract()>
    Function GetEmployeePayrollCalculationDetails(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Calculation.Employee.CalculationDetails

    ''' <summary>
    ''' Compared with StartPayrollCalculation, this takes the requesting employee number but no
    ''' service charge or meals amounts.
    ''' </summary>
    <OperationContract()>
    Sub RequestPayrollCalculation(ClusterCode As String, PropertyCode As String, PayMonth As String, RequestedByEmployeeNumber As String, ByVal EmployeesList As List(Of String), CalculateSocialSecuritySalary As Boolean, CalculateSocialSecuritySalaryForNewHires As Boolean)

    ''' <summary>
    ''' Each of these List conversions takes an IQueryable of entities; because the query is
    ''' deferred, filters the caller composes beforehand run as part of it when the implementation
    ''' enumerates it.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyPayrollAllowancesList(ByVal payrollAllowances As IQueryable(Of MonthlyPayrollAllowance)) As List(Of Entities.Extensions.Views.Payroll.Sheets.Allowance)

    <OperationContract()>
    Function GetMonthlyPayrollCasualSheetsList(ByVal payrollCasualSheets As IQueryable(Of MonthlyPayrollCasualSheet)) As List(Of Entities.Extensions.Views.Payroll.Sheets.Casual)

    <OperationContract()>
    Function GetMonthlyPayrollMiddleManagementList(ByVal middleManagement As IQueryable(Of Employee)) As List(Of Entities.Extensions.Views.Payroll.Sheets.MiddleManagement)

    <OperationContract()>
    Function GetMonthlyPayrollCityLedgerList(ByVal cityLedgers As IQueryable(Of MonthlyPayrollCityLedger)) As List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger)

    <OperationContract()>
    Function GetMonthlyPayrollDeductionsList(ByVal payrollDeductions As IQueryable(Of MonthlyPayrollDeduction)) As List(Of Entities.Extensions.Views.Payroll.Sheets.Deduction)

    <OperationContract()>
    Function GetMonthlyPayrollLaborSheetsList(ByVal payrollLaborSheets As IQueryable(Of MonthlyPayrollLaborSheet)) As List(Of Entities.Extensions.Views.Payroll.Sheets.Labor)

    <OperationContract()>
    Function GetMonthlyPayrollOvertimesList(ByVal overtimes As IQueryable(Of Overtime)) As List(Of Entities.Extensions.Views.Payroll.Sheets.Overtime)

    ''' <summary>
    ''' Keyed by a CompanyGrouping Guid and a month string instead of cluster and property codes.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimewithcalculatedRate(ByVal CompanyGrouping As Guid, ByVal PayrollMonth As String) As System.Collections.Generic.List(Of Entities.Extensions.Views.Payroll.Sheets.Overtime)

    <OperationContract()>
    Function GetOvertimewithReviewedRate(ByVal CompanyGrouping As Guid, ByVal PayrollMonth As String) As System.Collections.Generic.List(Of Entities.Extensions.Views.Payroll.Sheets.OvertimeSheetWithAssignedRate)

    ''' <summary>
    ''' Takes a caller-supplied list of Overtime entities instead of a month, so the rate is worked
    ''' out for exactly those rows.
    ''' </summary>
    <OperationContract()>
    Function GetSalaryOvertimewithcalculatedRatebyTransaction(ByVal CompanyGrouping As Guid, ByVal Overtimes As List(Of Overtime)) As System.Collections.Generic.List(Of Entities.Extensions.Views.Payroll.Sheets.Overtime)

    <OperationContract()>
    Function GetSalaryOvertimewithReviewedRatebyTransaction(ByVal CompanyGrouping As Guid, ByVal Overtimes As List(Of Overtime)) As System.Collections.Generic.List(Of Entities.Extensions.Views.Payroll.Sheets.OvertimeSheetWithAssignedRate)

    ''' <summary>
    ''' The Nullable dates and UnitID let the caller pass Nothing for a filter it does not want to
    ''' set, which is distinct from passing zero or a real date.
    ''' </summary>
    <OperationContract()>
    Function MonthlyPayrollReportTemp(FromMonth As DateTime?, ToMonth As DateTime?, EmployeeNumber As String, UnitID As Integer?, PayrollID As String, ComponentGroupCode As String, FromDate As DateTime?, ToDate As DateTime?, HiraricalUnitID As Boolean, IncludeAllEmployeeTypes As Boolean, IncludePayrollComponentCode As Boolean, filterRecord As Boolean) As IEnumerable(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails)

    ''' <summary>
    ''' Same filters as MonthlyPayrollReportTemp minus the FromMonth and ToMonth range and
    ''' filterRecord.
    ''' </summary>
    <OperationContract()>
    Function MonthlyPayrollReportResharingTemp(EmployeeNumber As String, UnitID As Integer?, PayrollID As String, ComponentGroupCode As String, FromDate As DateTime?, ToDate As DateTime?, HiraricalUnitID As Boolean, IncludeAllEmployeeTypes As Boolean, IncludePayrollComponentCode As Boolean) As IEnumerable(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails)

    <OperationContract()>
    Sub UpdatePayrollMonthCalculationData(ClusterCode As String, PropertyCode As String, PayMonth As String, UserID As Integer)

    <OperationContract()>
    Sub UpdateEmployeeMonthlyPayrollNotes(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, Notes As String)

    ''' <summary>
    ''' Returns Double while the amounts in this contract are Decimal, so a caller mixing the two
    ''' needs an explicit conversion under Option Strict.
    ''' </summary>
    <OperationContract()>
    Function GetExchangeRateByMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String) As Double

    <OperationContract()>
    Sub PrepareForPayrollCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String)

    ''' <summary>
    ''' ServiceChargeAmount and MealsAmount are Nullable, so Nothing can be passed and is
    ''' distinguishable from an amount of zero.
    ''' </summary>
    <OperationContract()>
    Sub StartPayrollCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeesList As List(Of String), ByVal ServiceChargeAmount As Decimal?, ByVal MealsAmount As Decimal?, ByVal CalculateSocialSecuritySalary As Boolean, ByVal CalculateSocialSecuritySalaryForNewHires As Boolean)

    <OperationContract()>
    Function GetCurrentPayrollMonth(ClusterCode As String, PropertyCode As String) As PayrollMonth

    ''' <summary>
    ''' Builds the month from a TargetDate, CutOffDay and day-mode settings instead of looking it up
    ''' by a PayMonth code.
    ''' </summary>
    <OperationContract()>
    Function GetFakePayrollMonth(ClusterCode As String, PropertyCode As String, TargetDate As Date, CutOffDay As Integer, AutoAdjustMonthVacationDaysToCalendarDays As Boolean, MonthDaysModeCode As String) As PayrollMonth

    ''' <summary>
    ''' IncludePostedMonths widens the result to posted months; the IQueryable result can be
    ''' filtered further by the caller before it runs.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollMonths(ClusterCode As String, PropertyCode As String, IncludePostedMonths As Boolean) As IQueryable(Of PayrollMonth)

    <OperationContract()>
    Function GetPayrollMonthCurrencyExchangeRatesView(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Calculation.Month.CurrencyExchangaRate)

    <OperationContract()>
    Function PayrollMonthIsClosed(ClusterCode As String, PropertyCode As String, PayMonth As String) As Boolean

    ''' <summary>
    ''' Nothing for ServiceChargeAmount is a distinct input from zero; the exchange rates for the
    ''' month travel in the same call.
    ''' </summary>
    <OperationContract()>
    Sub UpdatePayrollMonth(ClusterCode As String, PropertyCode As String, PayMonth As String, EndDate As Date, ServiceChargeAmount As Nullable(Of Decimal), MonthlyExchangeRatesList As List(Of MonthlyExchangeRate))

    <OperationContract()>
    Function GetVacationTypesForAccuralPaymentsSheet(ClusterCode As String, PropertyCode As String) As IQueryable(Of VacationType)

    <OperationContract()>
    Function GetEmployeeTypesForAccuralPaymentsSheet(ClusterCode As String, PropertyCode As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) As IQueryable(Of EmployeeType)

#Region "Declared as the Daltedex contract declares them"

    ''' <summary>
    ''' The salary increase operations share the same eight filter arguments; the import adds the
    ''' list to write and returns a list of the same view type.
    ''' </summary>
    <OperationContract()>
    Function GetSalaryIncreasesSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String, ByVal CurrencyCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease)

    <OperationContract()>
    Function GetEmployeesSalaryIncreasesSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String, ByVal CurrencyCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease)

    <OperationContract()>
    Function ImportSalaryIncreasesSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String, ByVal CurrencyCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal SalaryIncreases As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease)) As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease)

    <OperationContract()>
    Function EmployeeHasMonthlyPayrollInClosedMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Boolean

    ''' <summary>
    ''' AllowanceType is a Nullable enumeration, so Nothing is a valid argument alongside each
    ''' AllowanceTypes value.
    ''' </summary>
    <OperationContract()>
    Function GetNonRecurringAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceType As Entities.Extensions.Constants.AllowanceTypes?) As IQueryable(Of Allowance)

#End Region

#Region "Called through GetPR()"

    ''' <summary>
    ''' Takes no arguments, so no cluster or property scoping is applied through the call itself.
    ''' </summary>
    <OperationContract()>
    Function GetAdditionalTCodes() As List(Of Entities.Extensions.Views.Setup.BackOffice.Mapping.TCode)

    ''' <summary>
    ''' Returns the same IQueryable(Of BOVoucherDetail) type as GetResharingDetails, with no scoping
    ''' arguments.
    ''' </summary>
    <OperationContract()>
    Function GetBOVoucherDetails() As IQueryable(Of BOVoucherDetail)

    ''' <summary>
    ''' Maps a CompanyGrouping Guid, the key the overtime operations take, to a list of string
    ''' codes.
    ''' </summary>
    <OperationContract()>
    Function GetClustersCodesbyCompanyGrouping(ByVal CompanyGrouping As Guid) As List(Of String)

    ''' <summary>
    ''' Property-code counterpart of GetClustersCodesbyCompanyGrouping, keyed by the same Guid.
    ''' </summary>
    <OperationContract()>
    Function GetPropertiesCodesbyCompanyGrouping(ByVal CompanyGrouping As Guid) As List(Of String)

    <OperationContract()>
    Function GetResharingDetails() As IQueryable(Of BOVoucherDetail)

    ''' <summary>
    ''' Takes only a month string, with no cluster, property or company grouping to narrow it.
    ''' </summary>
    <OperationContract()>
    Function GetSalaryOvertimeDocumentsByPayrollMonth(ByVal PayrollMonth As String) As List(Of String)

#End Region

End Interface
