' Defines the WCF service contract through which clients reach payroll work: employee profile
' sections, recurring allowances and deductions, loans, the monthly input sheets, prepayments,
' payroll and end-of-service calculation, back-office vouchers, bank export, month closure and
' payroll months. Nearly every operation is scoped by a ClusterCode and PropertyCode pair, and the
' sheet, calculation and voucher operations usually add a PayMonth string, so those values
' together select the data a call works on. Reads return entities, views from the
' Entities.Extensions.Views namespaces, or IQueryable sequences. Writes are Subs, many taking a
' Commit flag like SaveChanges does. Members without OperationContract stay out of the exposed
' contract.
Imports System.ServiceModel
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions

''' <summary>
''' No Name or Namespace is given, so WCF uses its defaults and the contract takes the interface
''' name. Each operation's wire name defaults to its method name, so renaming a method or changing
''' its parameters changes the contract that existing client proxies were generated from.
''' </summary>
<ServiceContract()>
Public Interface IPR

    '------------------------------------------------
    'Generic
    <OperationContract()>
    Sub SaveChanges(Commit As Boolean)
    '------------------------------------------------

    '------------------------------------------------
    'Personal Details
    <OperationContract()>
    Function GetEmployeeProfileMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.MainDetails

    ''' <summary>
    ''' Takes the whole MainDetails view, the type GetEmployeeProfileMainDetailsView returns. No
    ''' separate cluster, property or employee parameters are passed, so any keys the update needs
    ''' must come from the view object itself.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeProfileMainDetails(ByVal EmployeeMainDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.MainDetails)
    '------------------------------------------------

    '------------------------------------------------
    'Social Security Details
    <OperationContract()>
    Function GetEmployeeProfileSocialSecurityDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.SocialSecurityDetails

    ''' <summary>
    ''' SocialSecurityMember is a parameter rather than a stored value, so the caller picks which
    ''' membership state the Decimal salary figure is computed for.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeCalculatedSocialSecuritySalary(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SocialSecurityMember As Boolean) As Decimal

    ''' <summary>
    ''' A Sub whose two results come back through the ByRef parameters EmployeeShare and
    ''' EmployerShare. WCF carries ByRef parameters in both the request and the reply, so the
    ''' caller's variables hold the service's values after the call. SocialSecuritySalary is an
    ''' input, so it can be the figure from GetEmployeeCalculatedSocialSecuritySalary or one the
    ''' caller has edited.
    ''' </summary>
    <OperationContract()>
    Sub GetEmployeeCalculatedSocialSecurityShares(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SocialSecuritySalary As Decimal, ByVal SocialSecurityMember As Boolean, ByRef EmployeeShare As Decimal, ByRef EmployerShare As Decimal)

    ''' <summary>
    ''' Like the other profile-section updates, this takes only the view, so the employee it applies
    ''' to is identified by data carried inside SocialSecurityDetails.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeProfileSocialSecurityDetails(ByVal EmployeeSocialSecurityDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.SocialSecurityDetails)
    '------------------------------------------------

    '------------------------------------------------
    'Income Tax Details
    <OperationContract()>
    Function GetEmployeeAllowancesForTaxExmption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.EmployeeProfile.AllowanceIncomeTaxDetails)

    ''' <summary>
    ''' Takes the IncomeTaxDetails view that GetEmployeeIncometaxDetailsView further down returns.
    ''' Per-allowance exemption amounts have their own operation just below and are not part of this
    ''' call's signature.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeProfileIncomeTaxDetails(ByVal EmployeeIncomeTaxDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.IncomeTaxDetails)

    ''' <summary>
    ''' TaxExemptionAmount is Decimal?, so Nothing is a value the caller can send that is distinct
    ''' from zero. The Commit flag lets the caller choose per call whether this single allowance
    ''' change is committed.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeAllowanceIncomTaxDetails(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal TaxExemptionAmount As Decimal?, ByVal Commit As Boolean)

    ''' <summary>
    ''' Returns the view that UpdateEmployeeProfileIncomeTaxDetails accepts. The allowance rows with
    ''' their exemptions come from GetEmployeeAllowancesForTaxExmption as a separate List.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeIncometaxDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.IncomeTaxDetails
    '------------------------------------------------

    '------------------------------------------------
    'Service Charge Details
    <OperationContract()>
    Function GetEmployeeProfileServiceChargeDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.ServiceChargeDetails

    ''' <summary>
    ''' Keys for the update travel inside the ServiceChargeDetails view, as with the other profile
    ''' sections.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeProfileServiceChargeDetails(ByVal EmployeeServiceChargeDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.ServiceChargeDetails)
    '------------------------------------------------

    '------------------------------------------------
    'Allowances
    <OperationContract()>
    Function GetEmployeePropertyAllowancesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal EmployeeUnitID As Integer, ByVal EmployeeOccupationCode As String, ByVal EmployeeGradeCode As String) As List(Of Entities.Extensions.Views.Payroll.Calculation.EmployeeRecurringAllowance)

    ''' <summary>
    ''' AllowanceType is a nullable AllowanceTypes value, so Nothing is an accepted argument. The
    ''' result is IQueryable, so a caller can add LINQ filters or projections before the query is
    ''' enumerated.
    ''' </summary>
    <OperationContract()>
    Function GetRecurringAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceType As Entities.Extensions.Constants.AllowanceTypes?) As IQueryable(Of Entities.Allowance)

    ''' <summary>
    ''' Returns the EmployeeAllowance entities as a composable IQueryable, in contrast to the List
    ''' of Allowance view objects from GetEmployeeAllowancesView.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of Entities.EmployeeAllowance)

    ''' <summary>
    ''' Returns a List, so the rows are already materialised when the call returns, unlike the
    ''' IQueryable from GetEmployeeAllowances.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeAllowancesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.EmployeeProfile.Allowance)

    ''' <summary>
    ''' AllowanceAmount comes before StartDate here. EndDate is Date?, so Nothing can be passed in
    ''' place of an end date.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal AllowanceAmount As Decimal, ByVal StartDate As Date, ByVal EndDate As Date?, ByVal Commit As Boolean)

    ''' <summary>
    ''' The parameter order differs from InsertEmployeeAllowance: StartDate and EndDate come before
    ''' AllowanceAmount, and OriginalAllowanceCode follows it, so an argument list cannot be copied
    ''' positionally between the two. Both the new AllowanceCode and OriginalAllowanceCode are
    ''' passed as separate values.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal StartDate As Date, ByVal EndDate As Date?, ByVal AllowanceAmount As Decimal, ByVal OriginalAllowanceCode As String, ByVal Commit As Boolean)

    ''' <summary>
    ''' The row is named by cluster, property, employee and allowance code only; no StartDate is
    ''' passed, so the dates play no part in picking what is deleted.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal Commit As Boolean)
    '------------------------------------------------

    '------------------------------------------------
    'Recurring Deductions
    <OperationContract()>
    Function GetRecurringDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.Deduction)

    ''' <summary>
    ''' IQueryable of EmployeeDeduction entities for one employee; callers can compose further LINQ
    ''' operators before it runs.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of Entities.EmployeeDeduction)

    ''' <summary>
    ''' Materialised List of Deduction views, the same view type that UpdateEmployeeDeductions
    ''' accepts.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeDeductionsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.EmployeeProfile.Deduction)

    ''' <summary>
    ''' Deductions have no per-row insert, update or delete operation in this contract. The
    ''' employee's whole list goes in one call, which takes no Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal EmployeeDeductions As List(Of Entities.Extensions.Views.Payroll.EmployeeProfile.Deduction))
    '------------------------------------------------

    '------------------------------------------------
    'Miscellaneous
    <OperationContract()>
    Function GetEmployeeProfileMiscellaneousDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.MiscellaneousDetails

    ''' <summary>
    ''' Keys travel inside the MiscellaneousDetails view, as with the other profile-section updates.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeProfileMiscellaneousDetails(ByVal EmployeeMiscellaneousDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.MiscellaneousDetails)
    '------------------------------------------------

    '------------------------------------------------
    'Salary Transfers
    <OperationContract()>
    Sub UpdateEmployeeSalaryTransfers(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SalaryTransfers As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SalaryTransfer))
    '------------------------------------------------

    '------------------------------------------------
    'Loans
    <OperationContract()>
    Function GetEmployeeLoansView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Transactions.Loan)

    ''' <summary>
    ''' Named by LoanID within cluster and property; no employee number is passed, so the loan id
    ''' alone picks the loan in that property.
    ''' </summary>
    <OperationContract()>
    Function GetLoan(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer) As Loan

    ''' <summary>
    ''' Returns a schedule as a List of LoanInstallment from LoanAmount and a month count.
    ''' FirstInstallmentMonth is a String, like the PayMonth values used elsewhere in this contract.
    ''' </summary>
    <OperationContract()>
    Function GetLoanScheduledInstallmentsByLoanMonths(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal FirstInstallmentMonth As String, ByVal LoanAmount As Decimal, ByVal LoanMonths As Integer) As List(Of LoanInstallment)

    ''' <summary>
    ''' Returns a Decimal total for one loan, named by LoanID; no month parameter is passed, so the
    ''' month the total refers to is not chosen by the caller.
    ''' </summary>
    <OperationContract()>
    Function GetTotalLoanCashPaymentInCurrentMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer) As Decimal

    ''' <summary>
    ''' The caller supplies both PaymentAmount and PaymentDate; nothing is returned, so the outcome
    ''' is not reported through a result.
    ''' </summary>
    <OperationContract()>
    Sub UpdateLoanCashInstallment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As String, ByVal PaymentAmount As Decimal, ByVal PaymentDate As Date)

    ''' <summary>
    ''' Counterpart of GetLoanScheduledInstallmentsByLoanMonths: it takes MonthlyInstallmentAmount
    ''' in place of LoanMonths, and both return the same List(Of LoanInstallment) type that
    ''' InsertLoan and UpdateLoan accept.
    ''' </summary>
    <OperationContract()>
    Function GetLoanScheduledInstallmentsByMonthlyAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal FirstInstallmentMonth As String, ByVal LoanAmount As Decimal, ByVal MonthlyInstallmentAmount As Decimal) As List(Of LoanInstallment)

    ''' <summary>
    ''' A Sub with no return value, so whatever it checks about LoanAmount for this employee cannot
    ''' be reported through a result.
    ''' </summary>
    <OperationContract()>
    Sub ValidateEmployeeLoanAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal LoanAmount As Decimal)

    ''' <summary>
    ''' Takes a list of installments and returns a list of the same type, so a caller uses the
    ''' returned list rather than expecting its own argument to be the result. MonthShifts is an
    ''' Integer count of months and FirstPayMonth a month string.
    ''' </summary>
    <OperationContract()>
    Function ShiftLoanInstallments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanInstallments As List(Of LoanInstallment), ByVal MonthShifts As Integer, ByVal FirstPayMonth As String) As List(Of LoanInstallment)

    ''' <summary>
    ''' Both MonthlyInstallmentAmount and the full LoanInstallmentsList are passed, so a schedule
    ''' the caller already holds, such as one from the two schedule operations above, is sent
    ''' together with the amount. No LoanID is passed, so the caller does not choose the new loan's
    ''' id, and no Commit flag is taken.
    ''' </summary>
    <OperationContract()>
    Sub InsertLoan(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal LoanTypeID As Integer, ByVal FirstInstallmentMonth As String, ByVal LoanAmount As Decimal, ByVal MonthlyInstallmentAmount As Decimal, ByVal LoanInstallmentsList As List(Of LoanInstallment))

    ''' <summary>
    ''' Same parameters as InsertLoan with LoanID added after PropertyCode and before
    ''' EmployeeNumber, so insert and update argument lists differ by that one position.
    ''' </summary>
    <OperationContract()>
    Sub UpdateLoan(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer, ByVal EmployeeNumber As String, ByVal LoanTypeID As Integer, ByVal FirstInstallmentMonth As String, ByVal LoanAmount As Decimal, ByVal MonthlyInstallmentAmount As Decimal, ByVal LoanInstallmentsList As List(Of LoanInstallment))

    ''' <summary>
    ''' Removes the loan named by LoanID within cluster and property; nothing else identifies it.
    ''' </summary>
    <OperationContract()>
    Sub DeleteLoan(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer)

    ''' <summary>
    ''' CancelledAmount is passed as a Decimal, so the caller states how much of the cash payment is
    ''' cancelled.
    ''' </summary>
    <OperationContract()>
    Sub CancelLoanCashPayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer, ByVal CancelledAmount As Decimal)

    ''' <summary>
    ''' Takes the workflow RequestID together with the LoanRequest object from the WFRequests
    ''' namespace in LoanReqyest, plus a Commit flag, so the caller controls whether the posting is
    ''' committed in the same call.
    ''' </summary>
    <OperationContract()>
    Sub PostLoanRequest(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal RequestID As Integer, ByVal LoanReqyest As Entities.Extensions.WFRequests.LoanRequest, ByVal Commit As Boolean)
    '------------------------------------------------

    '------------------------------------------------
    'Advance Salary
    <OperationContract()>
    Sub PostAdvanceSalaryRequest(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal RequestID As Integer, ByVal AdvanceSalaryRequest As Entities.Extensions.WFRequests.SalaryAdvanceRequest, ByVal Commit As Boolean)

    ''' <summary>
    ''' Takes only cluster, property and a date, with no employee number, so whatever it checks can
    ''' depend only on AdvanceDate within that property.
    ''' </summary>
    <OperationContract()>
    Sub ValidateAdvanceSalaryRequestDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AdvanceDate As Date)
    '------------------------------------------------

    '------------------------------------------------
    'Monthly Accural Payments Sheet
    <OperationContract()>
    Function GetEmployeesBasicViewForSheets(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As String, ByVal CurrencyCode As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Same filters as GetEmployeesBasicViewForSheets with OvertimeDate inserted between
    ''' PropertyCode and UserID.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesBasicViewForOvertimeSheets(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OvertimeDate As Date, ByVal UserID As String, ByVal CurrencyCode As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Parameter order here is PayMonth, VacationTypeCode, CurrencyCode, EmployeeStateCode,
    ''' EmployeeTypes and then UserID as an Integer; GetEmployeesMonthlyAccuralPaymentsSheetView
    ''' takes the same values in another order.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyAccuralPaymentsSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal VacationTypeCode As String, ByVal CurrencyCode As String, ByVal EmployeeStateCode As String, ByVal EmployeeTypes As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Sheets.AccuralPayment)

    ''' <summary>
    ''' Returns VacationType rows as an IQueryable for the property, so a caller can further filter
    ''' the list before it runs.
    ''' </summary>
    <OperationContract()>
    Function GetVacationTypesForAccuralPaymentsSheet(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType)

    ''' <summary>
    ''' Identifies the requester by LoginEmployeePropertyCode and LoginEmployeeNumber rather than by
    ''' a UserID, unlike most sheet operations.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeTypesForAccuralPaymentsSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) As IQueryable(Of EmployeeType)

    ''' <summary>
    ''' Takes the same filter values as the accrual payment sheet views, but returns BasicDetails
    ''' employee views rather than sheet rows.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesForAccuralPaymentsSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationTypeCode As String, ByVal CurrencyCode As String, ByVal EmployeeStateCode As String, ByVal EmployeeTypes As String, ByVal PayMonth As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Same filters as GetMonthlyAccuralPaymentsSheetView but with UserID fourth and
    ''' VacationTypeCode after CurrencyCode, so arguments cannot be passed positionally in the same
    ''' order to both.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesMonthlyAccuralPaymentsSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal VacationTypeCode As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.AccuralPayment)

    ''' <summary>
    ''' Returns a single AccuralPayment view for one employee, month and vacation type instead of a
    ''' list.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyAccuralPaymentsSheetViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal VacationTypeCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Sheets.AccuralPayment

    ''' <summary>
    ''' Takes no cluster, property or employee keys; the cost mode, month days mode, day counts,
    ''' CurrencyDecimals and PaymentSalary all come from the caller, and the rate comes back as a
    ''' Decimal.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeVacationDayRate(ByVal CostModeCode As String, ByVal MonthDaysMode As String, ByVal OffDaysPerMonth As Integer, ByVal MonthPayrollDays As Integer, ByVal VacationEntitlementDays As Decimal, ByVal CurrencyDecimals As Integer, ByVal PaymentSalary As Decimal) As Decimal

    ''' <summary>
    ''' PaidDays, PayRate and Amount are all supplied, so the stored Amount is the caller's figure
    ''' passed alongside the rate and days.
    ''' </summary>
    <OperationContract()>
    Sub InsertMonthlyPayrollAccuralPayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal VacationTypeCode As String, ByVal EmployeeNumber As String, ByVal PaidDays As Decimal, ByVal PayRate As Decimal, ByVal Amount As Decimal, ByVal Commit As Boolean)

    ''' <summary>
    ''' Exactly the same parameter list as InsertMonthlyPayrollAccuralPayment, so the row is named
    ''' by cluster, property, month, vacation type and employee.
    ''' </summary>
    <OperationContract()>
    Sub UpdateMonthlyPayrollAccuralPayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal VacationTypeCode As String, ByVal EmployeeNumber As String, ByVal PaidDays As Decimal, ByVal PayRate As Decimal, ByVal Amount As Decimal, ByVal Commit As Boolean)

    ''' <summary>
    ''' Deletes by the same five keys used by insert and update, with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub DeleteMonthlyPayrollAccuralPayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal VacationTypeCode As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean)
    '------------------------------------------------

    '------------------------------------------------
    'Monthly Labor Sheet
    <OperationContract()>
    Function GetMonthlyLaborSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal EmployeeStateCode As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Sheets.Labor)

    ''' <summary>
    ''' Same parameter list and return type as GetMonthlyLaborSheetView.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesMonthlyLaborSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal EmployeeStateCode As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Sheets.Labor)

    ''' <summary>
    ''' Returns one Labor view for one employee and month rather than a list.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyLaborSheetViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Sheets.Labor

    ''' <summary>
    ''' UserID, CurrencyCode and EmployeeStateCode filter the employees; no PayMonth is passed.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesForLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' The caller supplies the computed pay figures RegularPay, ExtraPay and TotalPay along with
    ''' the hours and rates they relate to, so all of them arrive as separate arguments.
    ''' </summary>
    <OperationContract()>
    Sub InsertMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal HourlyRate As Decimal, ByVal RegularHours As Decimal, ByVal OffHours As Decimal, ByVal RegularPay As Decimal, ByVal ExtraHoursRate As Decimal, ByVal ExtraHours As Decimal, ByVal ExtraPay As Decimal, ByVal TotalPay As Decimal, ByVal Commit As Boolean)

    ''' <summary>
    ''' Same parameter list as InsertMonthlyPayrollLaborSheet; the row is named by cluster,
    ''' property, month and employee.
    ''' </summary>
    <OperationContract()>
    Sub UpdateMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal HourlyRate As Decimal, ByVal RegularHours As Decimal, ByVal OffHours As Decimal, ByVal RegularPay As Decimal, ByVal ExtraHoursRate As Decimal, ByVal ExtraHours As Decimal, ByVal ExtraPay As Decimal, ByVal TotalPay As Decimal, ByVal Commit As Boolean)

    ''' <summary>
    ''' Deletes by cluster, property, month and employee, with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub DeleteMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean)
    '------------------------------------------------

    '------------------------------------------------
    'Monthly Casual Sheet
    <OperationContract()>
    Function GetMonthlyCasualSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal EmployeeStateCode As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Sheets.Casual)

    ''' <summary>
    ''' Same parameter list and return type as GetMonthlyCasualSheetView.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesMonthlyCasualSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal EmployeeStateCode As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Sheets.Casual)

    ''' <summary>
    ''' Returns one Casual view for one employee and month.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyCasualSheetViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Sheets.Casual

    ''' <summary>
    ''' Takes RegularDays as a Decimal and returns a Decimal; no PayMonth is passed, so the result
    ''' is not tied to a month chosen by the caller.
    ''' </summary>
    <OperationContract()>
    Function GetCasualOffDays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal RegularDays As Decimal) As Decimal

    ''' <summary>
    ''' Employee list for the casual sheet, filtered by UserID, CurrencyCode and EmployeeStateCode,
    ''' without a PayMonth.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesForCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' MonthlyBasicSalary and ServiceChargeAmount are passed together with the DailyRate, days and
    ''' ServiceChargeDailyRate they relate to.
    ''' </summary>
    <OperationContract()>
    Sub InsertMonthlyPayrollCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal DailyRate As Decimal, ByVal RegularDays As Decimal, ByVal OffDays As Decimal, ByVal MonthlyBasicSalary As Decimal, ByVal ServiceChargeDailyRate As Decimal, ByVal ServiceChargeAmount As Decimal, ByVal Commit As Boolean)

    ''' <summary>
    ''' Same parameter list as InsertMonthlyPayrollCasualSheet.
    ''' </summary>
    <OperationContract()>
    Sub UpdateMonthlyPayrollCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal DailyRate As Decimal, ByVal RegularDays As Decimal, ByVal OffDays As Decimal, ByVal MonthlyBasicSalary As Decimal, ByVal ServiceChargeDailyRate As Decimal, ByVal ServiceChargeAmount As Decimal, ByVal Commit As Boolean)

    ''' <summary>
    ''' Deletes by cluster, property, month and employee, with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub DeleteMonthlyPayrollCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean)
    '------------------------------------------------

    '------------------------------------------------
    'Monthly Deduction Sheet
    <OperationContract()>
    Function GetNonRecurringDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.Deduction)

    ''' <summary>
    ''' DeductionList and EmployeeTypeList are List(Of String) here;
    ''' GetEmployeesMonthlyDeductionsSheet takes the same filters as single strings.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyDeductionsSheet(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal UserID As Integer, ByVal DeductionList As List(Of String), ByVal EmployeeTypeList As List(Of String), ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Deduction)

    ''' <summary>
    ''' Same filters as GetMonthlyDeductionsSheet, but Deductions and EmployeeTypes arrive as one
    ''' String each instead of lists.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesMonthlyDeductionsSheet(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal UserID As Integer, ByVal Deductions As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Deduction)

    ''' <summary>
    ''' Lacks OperationContract, so WCF leaves it out of the contract and a service proxy cannot
    ''' call it; only code that uses the interface directly can.
    ''' </summary>
    Function GetMonthlyDeductionsSheetByEmployeeNumber(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal DeductionsList As List(Of String)) As Entities.Extensions.Views.Payroll.Sheets.Deduction

    ''' <summary>
    ''' Takes the login codes, the sheet filters and the rows to import, and returns a List of the
    ''' same Deduction view type.
    ''' </summary>
    <OperationContract()>
    Function ImportMonthlyDeductionSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoginPropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal Paymonth As String, ByVal CurrencyCode As String, ByVal Deductions As String, ByVal EmployeeTypeList As String, ByVal EmployeeStateCode As String, ByVal EmployeesDeductions As System.Collections.Generic.List(Of Entities.Extensions.Views.Payroll.Sheets.Deduction)) As List(Of Entities.Extensions.Views.Payroll.Sheets.Deduction)

    ''' <summary>
    ''' Takes one Deduction view row and a Commit flag; the keys for the row come from the view
    ''' object.
    ''' </summary>
    <OperationContract()>
    Sub UpdateMonthlyDeductionSheet(ByVal MonthlyDeductionSheet As Entities.Extensions.Views.Payroll.Sheets.Deduction, ByVal Commit As Boolean)
    '------------------------------------------------

    '------------------------------------------------
    'Monthly Allowance Sheet
    <OperationContract()>
    Function GetNonRecurringAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceType As Entities.Extensions.Constants.AllowanceTypes?) As IQueryable(Of Entities.Allowance)

    ''' <summary>
    ''' Allowance counterpart of GetMonthlyDeductionsSheet; AllowancesList and EmployeeTypesList are
    ''' lists here.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyAllowancesSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal UserID As Integer, ByVal AllowancesList As List(Of String), ByVal EmployeeTypesList As List(Of String), ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Allowance)

    ''' <summary>
    ''' Same filters as GetMonthlyAllowancesSheet but Allowances and EmployeeTypes are single
    ''' strings.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesMonthlyAllowancesSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal UserID As Integer, ByVal Allowances As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Allowance)

    ''' <summary>
    ''' Unlike its deduction counterpart, this one carries OperationContract and is part of the
    ''' exposed contract.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyAllowancesSheetByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal AllowancesList As List(Of String)) As Entities.Extensions.Views.Payroll.Sheets.Allowance

    ''' <summary>
    ''' Takes the login codes, the filters and the allowance rows, and returns a List of Allowance
    ''' views; the last parameter is declared without ByVal, which in Visual Basic still passes it
    ''' by value.
    ''' </summary>
    <OperationContract()>
    Function ImportMonthlyAllowanceSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoginPropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal Paymonth As String, ByVal CurrencyCode As String, ByVal Allowances As String, ByVal EmployeeTypeList As String, ByVal EmployeeStateCode As String, EmployeesAllowances As List(Of Entities.Extensions.Views.Payroll.Sheets.Allowance)) As List(Of Entities.Extensions.Views.Payroll.Sheets.Allowance)

    ''' <summary>
    ''' Takes one Allowance view row and a Commit flag, as the deduction sheet update does.
    ''' </summary>
    <OperationContract()>
    Sub UpdateMonthlyAllowanceSheet(ByVal MonthlyAllowanceSheet As Entities.Extensions.Views.Payroll.Sheets.Allowance, ByVal Commit As Boolean)
    '------------------------------------------------

    '------------------------------------------------
    'Monthly Overtime Sheet
    <OperationContract()>
    Function GetEmployeesOvertimeDocumentSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Overtime)

    ''' <summary>
    ''' Same parameter list and return type as GetEmployeesOvertimeDocumentSheetView.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimeSheetViewByDocumentNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Overtime)

    ''' <summary>
    ''' Returns a single Overtime view named by month, date, document and employee.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimeDocumentSheetViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Sheets.Overtime

    ''' <summary>
    ''' Lists an employee's overtime rows for a month across all documents, since no document or
    ''' date is passed.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimeSheetViewByEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Overtime)

    ''' <summary>
    ''' Returns the document numbers for one month and overtime date as plain strings.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimeDocuments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date) As List(Of String)

    ''' <summary>
    ''' Boolean check for one document number on a given month and date.
    ''' </summary>
    <OperationContract()>
    Function OvertimeDocumentExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String) As Boolean

    ''' <summary>
    ''' Takes the OvertimeRate from the caller and returns a Decimal pay rate for that employee and
    ''' date.
    ''' </summary>
    <OperationContract()>
    Function GetOvertimePayRate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal EmployeeNumber As String, ByVal OvertimeRate As Decimal) As Decimal

    ''' <summary>
    ''' The caller passes OvertimeTypeCode, OvertimeRate, PayRate, OvertimeHours and Accrued
    ''' together with the row's keys and a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub InsertOvertime(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal OvertimeTypeCode As String, ByVal OvertimeRate As Decimal, ByVal PayRate As Decimal, ByVal OvertimeHours As Decimal, ByVal Accrued As Boolean, ByVal Commit As Boolean)

    ''' <summary>
    ''' Takes OriginalEmployeeNumber and NewEmployeeNumber as separate values, so one call can move
    ''' the row to another employee.
    ''' </summary>
    <OperationContract()>
    Sub UpdateOvertime(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal OriginalEmployeeNumber As String, ByVal NewEmployeeNumber As String, ByVal OvertimeTypeCode As String, ByVal OvertimeRate As Decimal, ByVal PayRate As Decimal, ByVal OvertimeHours As Decimal, ByVal Accrued As Boolean, ByVal Commit As Boolean)

    ''' <summary>
    ''' Unlike insert and update, no PayMonth is passed; the row is named by cluster, property,
    ''' date, document and employee.
    ''' </summary>
    <OperationContract()>
    Sub DeleteOvertime(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean)
    '------------------------------------------------

    '------------------------------------------------
    'Monthly Overtime Sheet With Assigned Rate
    <OperationContract>
    Function GetOvertimeSheetWithAssignedRateViewByDocumentNumber(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal OTDate As Date, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.OvertimeSheetWithAssignedRate)

    ''' <summary>
    ''' Same filters as GetOvertimeSheetWithAssignedRateViewByDocumentNumber, but EmployeeTypes is a
    ''' single String rather than a list.
    ''' </summary>
    <OperationContract>
    Function GetEmployeesOvertimeWithAssignedRateDocumentSheetView(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.OvertimeSheetWithAssignedRate)

    ''' <summary>
    ''' Lists one employee's assigned-rate overtime rows for a month across documents.
    ''' </summary>
    <OperationContract>
    Function GetOvertimeSheetWithAssignedRateViewByEmployee(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.OvertimeSheetWithAssignedRate)

    ''' <summary>
    ''' Returns a single OvertimeSheetWithAssignedRate view named by month, date, document and
    ''' employee.
    ''' </summary>
    <OperationContract>
    Function GetOvertimeDocumentSheetWithAssignedRateViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OTDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Sheets.OvertimeSheetWithAssignedRate

    ''' <summary>
    ''' Returns the document numbers for one month and OTDate as strings.
    ''' </summary>
    <OperationContract>
    Function GetOvertimeDocumentsWithAssignedRate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OTDate As Date) As List(Of String)

    ''' <summary>
    ''' Takes PayRate, OTHours and OTAmount, with no OvertimeTypeCode, OvertimeRate or Accrued flag,
    ''' unlike InsertOvertime.
    ''' </summary>
    <OperationContract>
    Sub InsertOvertimeWithAssignedRate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OTDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal PayRate As Decimal, ByVal OTHours As Decimal, ByVal OTAmount As Decimal, ByVal Commit As Boolean)

    ''' <summary>
    ''' Same parameter list as the insert; there is no separate original employee number, unlike
    ''' UpdateOvertime.
    ''' </summary>
    <OperationContract>
    Sub UpdateOvertimeWithAssignedRate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OTDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal PayRate As Decimal, ByVal OTHours As Decimal, ByVal OTAmount As Decimal, ByVal Commit As Boolean)

    ''' <summary>
    ''' Like DeleteOvertime, takes no PayMonth; the row is named by cluster, property, date,
    ''' document and employee.
    ''' </summary>
    <OperationContract>
    Sub DeleteOvertimeWithAssignedRate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OTDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean)

    '------------------------------------------------

    '------------------------------------------------
    'Monthly Advance Sheet
    <OperationContract()>
    Function GetEmployeesSalaryAdvanceDocumentSheetView(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Advance)

    ''' <summary>
    ''' Lists one employee's advance rows for a month across documents.
    ''' </summary>
    <OperationContract()>
    Function GetSalaryAdvanceSheetViewByEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Advance)

    ''' <summary>
    ''' Returns a single Advance view named by month, document and employee.
    ''' </summary>
    <OperationContract()>
    Function GetSalaryAdvanceDocumentSheetViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Sheets.Advance

    ''' <summary>
    ''' Same role as GetEmployeesSalaryAdvanceDocumentSheetView, but EmployeeTypes is a List(Of
    ''' String) rather than a String.
    ''' </summary>
    <OperationContract()>
    Function GetSalaryAdvanceSheetViewByDocumentNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Advance)

    ''' <summary>
    ''' Returns the advance document numbers for a month as strings.
    ''' </summary>
    <OperationContract()>
    Function GetAdvancesDocuments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of String)

    ''' <summary>
    ''' Boolean check for one document number in a month.
    ''' </summary>
    <OperationContract()>
    Function AdvanceDocumentExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String) As Boolean

    ''' <summary>
    ''' Returns the MonthlyPayrollAdvance entity rather than a view.
    ''' </summary>
    <OperationContract()>
    Function GetAdvance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As MonthlyPayrollAdvance

    ''' <summary>
    ''' Returns a Decimal amount for one employee and month.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeAllowedAdvanceSalaryAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String) As Decimal

    ''' <summary>
    ''' A Sub with no return value; takes the date and amount to check, so its check cannot be
    ''' reported through a result.
    ''' </summary>
    <OperationContract()>
    Sub ValidateSalaryAdvanceAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SalaryAdvanceDate As Date, ByVal AdvanceAmount As Decimal)

    ''' <summary>
    ''' Employees is a Dictionary(Of String, Decimal), so each key can occur only once in one import
    ''' call; the result is a List of Advance views.
    ''' </summary>
    <OperationContract()>
    Function ImportSalaryAdvanceSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoginPropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal CurrencyCode As String, ByVal EmployeeTypesCode As String, ByVal EmployeeStateCode As String, ByVal Employees As System.Collections.Generic.Dictionary(Of String, Decimal)) As List(Of Entities.Extensions.Views.Payroll.Sheets.Advance)

    ''' <summary>
    ''' Takes a single Amount with the row keys and a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub InsertAdvance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal Amount As Decimal, ByVal Commit As Boolean)

    ''' <summary>
    ''' OriginalEmployeeNumber and NewEmployeeNumber are separate, so the row can be reassigned
    ''' while NewAmount replaces the amount.
    ''' </summary>
    <OperationContract()>
    Sub UpdateAdvance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal OriginalEmployeeNumber As String, ByVal NewEmployeeNumber As String, ByVal NewAmount As Decimal, ByVal Commit As Boolean)

    ''' <summary>
    ''' Deletes by cluster, property, month, document and employee, with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub DeleteAdvance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean)
    '------------------------------------------------

    '------------------------------------------------
    'Monthly City Ledger Sheet
    <OperationContract()>
    Function GetEmployeesCityLedgerDocumentSheetView(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger)

    ''' <summary>
    ''' Same role as GetEmployeesCityLedgerDocumentSheetView, with EmployeeTypes as a list instead
    ''' of a string.
    ''' </summary>
    <OperationContract()>
    Function GetCityLedgerSheetViewByDocumentNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger)

    ''' <summary>
    ''' Returns a single CityLedger view named by month, document and employee.
    ''' </summary>
    <OperationContract()>
    Function GetCityLedgerDocumentSheetViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Sheets.CityLedger

    ''' <summary>
    ''' Returns the city ledger document numbers for a month as strings.
    ''' </summary>
    <OperationContract()>
    Function GetCityLedgerDocuments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of String)

    ''' <summary>
    ''' Boolean check for one document number in a month.
    ''' </summary>
    <OperationContract()>
    Function CityLedgerDocumentExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String) As Boolean

    ''' <summary>
    ''' Returns the MonthlyPayrollCityLedger entity rather than a view.
    ''' </summary>
    <OperationContract()>
    Function GetCityLedger(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As MonthlyPayrollCityLedger

    ''' <summary>
    ''' Same shape as ImportSalaryAdvanceSheet: a Dictionary(Of String, Decimal) whose keys are
    ''' unique within the call, and a List of views returned.
    ''' </summary>
    <OperationContract()>
    Function ImportCityLedgerSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoginPropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal CurrencyCode As String, ByVal EmployeeTypesCode As String, ByVal EmployeeStateCode As String, ByVal Employees As System.Collections.Generic.Dictionary(Of String, Decimal)) As List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger)

    ''' <summary>
    ''' Unlike advances, a city ledger row also carries Notes.
    ''' </summary>
    <OperationContract()>
    Sub InsertCityLedger(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal Amount As Decimal, ByVal Notes As String, ByVal Commit As Boolean)

    ''' <summary>
    ''' Reassigns by OriginalEmployeeNumber and NewEmployeeNumber and replaces both amount and
    ''' notes.
    ''' </summary>
    <OperationContract()>
    Sub UpdateCityLedger(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal OriginalEmployeeNumber As String, ByVal NewEmployeeNumber As String, ByVal NewAmount As Decimal, ByVal NewNotes As String, ByVal Commit As Boolean)

    ''' <summary>
    ''' Deletes by cluster, property, month, document and employee, with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub DeleteCityLedger(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean)
    '------------------------------------------------

    '------------------------------------------------
    'Monthly Salary Increase Sheet
    <OperationContract()>
    Function GetSalaryIncreasesSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String, ByVal CurrencyCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease)

    ''' <summary>
    ''' Same parameter list and return type as GetSalaryIncreasesSheetView.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesSalaryIncreasesSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String, ByVal CurrencyCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease)

    ''' <summary>
    ''' Takes the whole list of SalaryIncrease rows with the login codes but no PayMonth or Commit
    ''' flag; any month must come from the rows themselves.
    ''' </summary>
    <OperationContract()>
    Sub UpdateSalaryIncreaesSheet(ByVal ClusterCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal SalaryIncreaseSheet As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease))

    ''' <summary>
    ''' Takes the filters, the login codes and the rows to import, and returns a List of the same
    ''' SalaryIncrease view type.
    ''' </summary>
    <OperationContract()>
    Function ImportSalaryIncreasesSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String, ByVal CurrencyCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal SalaryIncreases As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease)) As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease)

    '------------------------------------------------

    '------------------------------------------------
    'Prepayments
    <OperationContract()>
    Function GetEmployeePrepaymentsViewByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayrollMonth As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.MainDetails)

    ''' <summary>
    ''' Returns one prepayment view named by PrepaymentID within cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeePrepaymentView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer) As Entities.Extensions.Views.Payroll.Precalculation.Prepayment.MainDetails

    ''' <summary>
    ''' Employee list for prepayments, filtered only by UserID.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeesForPrepayments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Returns the PayrollMonth entities associated with one PrepaymentID.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollMonthsForPrepaymentCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer) As List(Of PayrollMonth)

    ''' <summary>
    ''' Takes the employee and a list of PrepaymentVacation views plus UserID; no PrepaymentID is
    ''' passed, so the caller does not choose the new id.
    ''' </summary>
    <OperationContract()>
    Sub InsertEmployeePrepayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PrepaymentVacationsList As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.PrepaymentVacation), ByVal UserID As Integer)

    ''' <summary>
    ''' Takes PrepaymentID instead of EmployeeNumber, so the employee is fixed by the existing
    ''' prepayment.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeePrepayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer, ByVal PrepaymentVacationsList As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.PrepaymentVacation), ByVal UserId As Integer)

    ''' <summary>
    ''' Deletes by PrepaymentID, also passing UserID.
    ''' </summary>
    <OperationContract()>
    Sub DeleteEmployeePrepayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer, ByVal UserID As Integer)

    ''' <summary>
    ''' Returns CalculationDetails for one prepayment and one payroll month.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeePrepaymentCalculationDetails(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer, ByVal PayrollMonth As String) As Entities.Extensions.Views.Payroll.Precalculation.Prepayment.CalculationDetails

    ''' <summary>
    ''' Takes only the CalculationDetails view, so the prepayment and month it applies to come from
    ''' inside that object.
    ''' </summary>
    <OperationContract()>
    Sub SaveEmployeePrepaymentCalculation(ByVal PrepaymentCalculationDetails As Entities.Extensions.Views.Payroll.Precalculation.Prepayment.CalculationDetails)
    '------------------------------------------------

    '------------------------------------------------
    'Calculation
    <OperationContract()>
    Function GetEmployeeMonthlyPayroll(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As MonthlyPayroll

    ''' <summary>
    ''' Boolean check keyed by cluster, property and employee number.
    ''' </summary>
    <OperationContract()>
    Function EmployeeHasMonthlyPayrollInClosedMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Boolean

    ''' <summary>
    ''' Overload taking an Employee entity; WCF needs unique operation names, so Name gives this one
    ''' its own wire name while Visual Basic callers of the interface still call it by the shared
    ''' name.
    ''' </summary>
    <OperationContract(Name:="EmployeeHasMonthlyPayrollInClosedMonth2")>
    Function EmployeeHasMonthlyPayrollInClosedMonth(ByVal Employee As Employee) As Boolean

    ''' <summary>
    ''' Returns a Double, whereas the monetary values elsewhere in this contract are Decimal.
    ''' </summary>
    <OperationContract()>
    Function GetExchangeRateByMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String) As Double
    '------------------------------------------------

    '------------------------------------------------
    'Payroll Calculation Employees
    <OperationContract()>
    Function GetPayrollCalculationEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails)

    ''' <summary>
    ''' Lacks OperationContract, so it is left out of the WCF contract and cannot be called through
    ''' a service proxy.
    ''' </summary>
    Function GetPayrollCalculationEmployeesViewByAdminUnit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UserID As Integer, ByVal UnitID As Integer) As List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails)

    ''' <summary>
    ''' Returns the month-level ServiceChargeDetails view for a PayMonth.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollCalculationServiceChargeDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Entities.Extensions.Views.Payroll.Calculation.Month.ServiceChargeDetails

    ''' <summary>
    ''' Takes only cluster, property and month; WCF operations are request-reply unless IsOneWay is
    ''' set, so the caller waits for it to finish.
    ''' </summary>
    <OperationContract()>
    Sub PrepareForPayrollCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String)

    ''' <summary>
    ''' ServiceChargeAmount and MealsAmount are Decimal?, so Nothing can be sent for either;
    ''' EmployeesList is a List(Of String). As a request-reply call, the client waits until the
    ''' service returns.
    ''' </summary>
    <OperationContract()>
    Sub StartPayrollCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeesList As List(Of String), ByVal ServiceChargeAmount As Decimal?, ByVal MealsAmount As Decimal?, ByVal CalculateSocialSecuritySalary As Boolean, ByVal CalculateSocialSecuritySalaryForNewHires As Boolean)

    ''' <summary>
    ''' Returns the CalculationDetails view for one employee and month.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeePayrollCalculationDetails(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Calculation.Employee.CalculationDetails

    ''' <summary>
    ''' Takes Notes as a plain string with no Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub UpdateEmployeeMonthlyPayrollNotes(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal Notes As String)

    ''' <summary>
    ''' Has no OperationContract, so it is outside the WCF contract; it takes the same two social
    ''' security flags as StartPayrollCalculation but identifies the requester by employee number.
    ''' </summary>
    Sub RequestPayrollCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal RequestedByEmployeeNumber As String, EmployeesList As List(Of String), ByVal CalculateSocialSecuritySalary As Boolean, ByVal CalculateSocialSecuritySalaryForNewHires As Boolean)

    ''' <summary>
    ''' Also outside the WCF contract, having no OperationContract attribute.
    ''' </summary>
    Sub UpdatePayrollMonthCalculationData(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UserID As Integer)

    '------------------------------------------------

    '------------------------------------------------
    'End of Service Calculation
    <OperationContract()>
    Function GetTerminatedCalculationEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails)

    ''' <summary>
    ''' Same as GetTerminatedCalculationEmployeesView with a UnitID filter; unlike the payroll
    ''' counterpart, this one is exposed through OperationContract.
    ''' </summary>
    <OperationContract()>
    Function GetTerminatedCalculationEmployeesViewByAdminUnit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UserID As Integer, ByVal UnitID As Integer) As List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails)

    ''' <summary>
    ''' Returns a List of AccuralPayment views, the type StartEmployeeTerminationCalculation accepts
    ''' as AccrualPaymentsList.
    ''' </summary>
    <OperationContract()>
    Function GetTerminatedEmployeeAccrualPaymentsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.AccuralPayment)

    ''' <summary>
    ''' Returns a Decimal amount, of the same type as the nullable ServiceChargeAmount passed to
    ''' StartEmployeeTerminationCalculation.
    ''' </summary>
    <OperationContract()>
    Function GetTerminatedEmployeeServiceChargeAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As Decimal

    ''' <summary>
    ''' Named by cluster, property, month and employee, the same four keys used by the cancel and
    ''' start operations below.
    ''' </summary>
    <OperationContract()>
    Sub PrepareEmployeeTerminationCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String)

    ''' <summary>
    ''' Takes the same four keys as PrepareEmployeeTerminationCalculation.
    ''' </summary>
    <OperationContract()>
    Sub CancelEmployeeTerminationCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String)

    ''' <summary>
    ''' Takes the accrual payments list and a nullable ServiceChargeAmount supplied by the caller,
    ''' plus three Boolean switches; Nothing can be sent for the amount.
    ''' </summary>
    <OperationContract()>
    Sub StartEmployeeTerminationCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal AccrualPaymentsList As List(Of Entities.Extensions.Views.Payroll.Sheets.AccuralPayment), ByVal ServiceChargeAmount As Decimal?, ByVal SendSalaryToBank As Boolean, ByVal IgnoreIndemnityMinimumServiceYears As Boolean, ByVal CalculateSocialSecuritySalary As Boolean)
    '------------------------------------------------

    '------------------------------------------------
    'Back Office - General
    <OperationContract()>
    Function GetBOVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal VoucherTypeCode As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails)

    ''' <summary>
    ''' Returns ErrorLog views for the same month and voucher type parameters as GetBOVoucherView.
    ''' </summary>
    <OperationContract()>
    Function GetBOVoucherErrorLogView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal VoucherTypeCode As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.ErrorLog)
    '------------------------------------------------

    '------------------------------------------------
    'Back Office - Payroll
    <OperationContract()>
    Sub ExportVoucherFile(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal VoucherTypes As String, ByVal AllCurrenciesOnOneFile As Boolean, ByVal ExportInLocalCurrency As Boolean, ByVal FilePath As String)


    ''' <summary>
    ''' Returns Payroll voucher views for a month.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.Payroll)

    ''' <summary>
    ''' Returns PayrollDifference views; GetPayrollVoucherDifferenceViewAgainstVacation returns the
    ''' same view type.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollVoucherDifferenceViewAgainstEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.PayrollDifference)


    ''' <summary>
    ''' Returns a BOPayrollVoucherDifferenceTypes enum value rather than a Boolean, so a caller
    ''' reads which kind of difference it reports.
    ''' </summary>
    <OperationContract()>
    Function PayrollVoucherDifferenceExist(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Entities.Extensions.Constants.BOPayrollVoucherDifferenceTypes

    ''' <summary>
    ''' Same parameters and view type as GetPayrollVoucherDifferenceViewAgainstEmployee.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollVoucherDifferenceViewAgainstVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.PayrollDifference)

    ''' <summary>
    ''' Takes the login employee's property code and number along with cluster, property and month,
    ''' as each Create voucher operation below does.
    ''' </summary>
    <OperationContract()>
    Sub CreatePayrollVoucher(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)
    '------------------------------------------------

    '------------------------------------------------
    'Back Office - Accrual Vacation
    <OperationContract()>
    Function GetAccrualVacationVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.AccrualVacation)

    ''' <summary>
    ''' Same parameter list as CreatePayrollVoucher.
    ''' </summary>
    <OperationContract()>
    Sub CreateAccrualVacationVoucher(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)

    ''' <summary>
    ''' Takes two lists of MonthlyPayrollVacation entities from the caller and returns a List of the
    ''' same entity type.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyPayrollVacationCostReconciliation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal PreviousMonthlyPayrollVacations As List(Of MonthlyPayrollVacation)) As List(Of Entities.MonthlyPayrollVacation)

    '------------------------------------------------

    '------------------------------------------------
    'Back Office - Head Count
    <OperationContract()>
    Function GetHeadCountVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails)

    ''' <summary>
    ''' Same parameter list as CreatePayrollVoucher.
    ''' </summary>
    <OperationContract()>
    Sub CreateHeadCountVoucher(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)
    '------------------------------------------------

    '------------------------------------------------
    'Back Office - Working Hours
    <OperationContract()>
    Function GetWorkingHoursVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails)

    ''' <summary>
    ''' Same parameter list as CreatePayrollVoucher.
    ''' </summary>
    <OperationContract()>
    Sub CreateWorkingHoursVoucher(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)
    '------------------------------------------------

    '------------------------------------------------
    'Back Office - Indemnity
    <OperationContract()>
    Function GetIndemnityVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails)

    ''' <summary>
    ''' Same parameter list as CreatePayrollVoucher.
    ''' </summary>
    <OperationContract()>
    Sub CreateIndemnityVoucher(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)
    '------------------------------------------------

    '------------------------------------------------
    'Back Office - Accrual Ticket
    <OperationContract()>
    Function GetAccrualTicketVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails)

    ''' <summary>
    ''' Same parameter list as CreatePayrollVoucher.
    ''' </summary>
    <OperationContract()>
    Sub CreateAccrualTicketVoucher(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)
    '------------------------------------------------

    '------------------------------------------------
    'Post Calculation
    <OperationContract()>
    Function GetBanksForExternalInterfaces(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Bank)

    ''' <summary>
    ''' Returns BankBranch entities for one BankCode, as a List rather than an IQueryable.
    ''' </summary>
    <OperationContract()>
    Function GetBankBranchesForExternalInterfaces(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal BankCode As String) As List(Of BankBranch)

    ''' <summary>
    ''' Returns a BankExport Summary view; the caller supplies the bank, branch, reference number,
    ''' file path and whether all currencies go in one file.
    ''' </summary>
    <OperationContract()>
    Function ExportBankFile(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal BankCode As String, ByVal BankBranchCode As String, ByVal ReferenceNumber As String, ByVal AllCurrenciesInOneFile As Boolean, ByVal FilePath As String) As Entities.Extensions.Views.Payroll.Postcalculation.BankExport.Summary

    ''' <summary>
    ''' Takes the same month, bank and branch keys as ExportBankFile and returns BasicDetails
    ''' employee views.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeWithoutAccountNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal BankCode As String, ByVal BankBranchCode As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    '------------------------------------------------

    '------------------------------------------------
    'MonthClosure
    <OperationContract()>
    Function GetMonthClosureMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Entities.Extensions.Views.Payroll.MonthClosure.MainDetails

    ''' <summary>
    ''' Takes a BackupDatabase flag and UserId; as a request-reply operation the caller waits until
    ''' it returns.
    ''' </summary>
    <OperationContract()>
    Sub StartMonthClosure(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal BackupDatabase As Boolean, ByVal UserId As Integer)
    '------------------------------------------------

    '------------------------------------------------
    'Payroll month
    <OperationContract()>
    Function GetPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As PayrollMonth

    ''' <summary>
    ''' Looks up by a Date rather than a PayMonth string.
    ''' </summary>
    <OperationContract()>
    Function GetPerviousPayrollMonthByFirstDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonthFirstDate As Date) As PayrollMonth

    ''' <summary>
    ''' Takes only cluster and property.
    ''' </summary>
    <OperationContract()>
    Function GetCurrentPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollMonth

    ''' <summary>
    ''' Takes the start date, cut-off day, auto-adjust flag and month days mode from the caller and
    ''' returns a PayrollMonth entity.
    ''' </summary>
    <OperationContract()>
    Function GetFakePayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date, ByVal VacationCutOffDay As Integer, ByVal AutoAdjustMonthVacationDays As Boolean, ByVal MonthDaysModeCode As String) As PayrollMonth

    ''' <summary>
    ''' IQueryable result, so callers can compose further LINQ operators; IncludePostedMonths widens
    ''' the set.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollMonths(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal IncludePostedMonths As Boolean) As IQueryable(Of PayrollMonth)

    ''' <summary>
    ''' Returns the CurrencyExchangaRate views for one month.
    ''' </summary>
    <OperationContract()>
    Function GetPayrollMonthCurrencyExchangeRatesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Calculation.Month.CurrencyExchangaRate)

    ''' <summary>
    ''' ServiceChargeAmount is Decimal?, so Nothing can be sent; the exchange rates arrive as a List
    ''' of MonthlyExchangeRate entities.
    ''' </summary>
    <OperationContract()>
    Sub UpdatePayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EndDate As Date, ByVal ServiceChargeAmount As Decimal?, ByVal MonthlyExchangeRatesList As List(Of MonthlyExchangeRate))

    ''' <summary>
    ''' Boolean check for one month.
    ''' </summary>
    <OperationContract()>
    Function PayrollMonthIsClosed(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Boolean
    '------------------------------------------------

#Region "Implemented by the business class"

    ''' <summary>
    ''' Takes a list of EmployeeVacation entities instead of keys and returns a Decimal.
    ''' </summary>
    <OperationContract()>
    Function GetPaidEmployeeVacations(EmployeeVacations As List(Of Entities.EmployeeVacation)) As Decimal

    ''' <summary>
    ''' Same parameter and result types as GetPaidEmployeeVacations.
    ''' </summary>
    <OperationContract()>
    Function GetAdjustmentEmployeeVacations(EmployeeVacations As List(Of Entities.EmployeeVacation)) As Decimal

    ''' <summary>
    ''' Takes the Employee, PayrollMonth and MonthlyPayroll entities and the accrual payments list
    ''' rather than keys, plus a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub CalculatePaidVacationsAmount(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal AccrualPaymentsList As List(Of Entities.Extensions.Views.Payroll.Sheets.AccuralPayment), ByVal Commit As Boolean)

    ''' <summary>
    ''' Same parameter list as CalculatePaidVacationsAmount.
    ''' </summary>
    <OperationContract()>
    Sub CalculateDeductedVacationsAmount(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal AccrualPaymentsList As List(Of Entities.Extensions.Views.Payroll.Sheets.AccuralPayment), ByVal Commit As Boolean)

    ''' <summary>
    ''' Takes the Employee and PayrollMonth entities with a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub ClearEmployeeVacationBalances(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)

    ''' <summary>
    ''' Parameters are declared without ByVal, which in Visual Basic still passes them by value;
    ''' IgnoreDateRange and AllowanceMode are caller-supplied.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeeRecurringAllowancesViewByPayrollMonth(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String, IgnoreDateRange As Boolean, AllowanceMode As String, EmployeeUnitID As Integer, EmployeeOccupationCode As String, EmployeeGradeCode As String) As List(Of Entities.Extensions.Views.Payroll.Calculation.EmployeeRecurringAllowance)

    ''' <summary>
    ''' BonusSalaryRules is an IQueryable(Of BonusSalaryRule), so the caller can pass a composed
    ''' query rather than a list.
    ''' </summary>
    <OperationContract()>
    Sub CalculateEmployeeBonusSalaryAllowance(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal MonthlyPayroll As Entities.MonthlyPayroll, ByVal MonthDaysMode As String, ByVal AccruedVacationsOnOffDaysPaid As Boolean, ByVal PayrollCalulationMode As String, ByVal BonusSalarySetup As Entities.BonusSalarySetup, ByVal BonusSalaryAllowance As Entities.Allowance, ByVal BonusSalaryRules As IQueryable(Of Entities.BonusSalaryRule), ByVal Commit As Boolean)

    ''' <summary>
    ''' A Sub with no return value taking a MonthlyPayrollCasualSheet entity.
    ''' </summary>
    <OperationContract()>
    Sub ValidateDeleteMonthlyPayrollCasualSheet(MonthlyPayrollCasualSheet As Entities.MonthlyPayrollCasualSheet)

    ''' <summary>
    ''' ForMonth is passed separately from PayMonth.
    ''' </summary>
    <OperationContract()>
    Function GetMonthlyPayrollDeduction(ClusterCode As String, Propertycode As String, PayMonth As String, ForMonth As String, DeductionCode As String, EmployeeNumber As String) As Entities.MonthlyPayrollDeduction

    ''' <summary>
    ''' Overload with a PayMonth parameter added, for seven parameters against six; Name gives it a
    ''' distinct WCF operation name because two operations cannot share one.
    ''' </summary>
    <OperationContract(Name:="GetEmployeesBasicViewForSheets2")>
    Function GetEmployeesBasicViewForSheets(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Global.Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

    ''' <summary>
    ''' Takes the entities plus the hired-in-closed-month flag, its list of retroactive PayrollMonth
    ''' entities, the future termination flag and extra days, and a Commit flag.
    ''' </summary>
    <OperationContract()>
    Sub CalculateEmployeeDays(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, MonthlyPayroll As Entities.MonthlyPayroll, EmployeeHiredInClosedMonth As Boolean, EmployeeHiredInClosedMonthRetroactiveMonths As List(Of Entities.PayrollMonth), EmployeeHasFutureTerminationCalculation As Boolean, FutureTerminationEmployeeExtraDays As Integer, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, Commit As Boolean)

    ''' <summary>
    ''' Takes a PayrollSetup entity along with the Employee and PayrollMonth, and returns the same
    ''' EmployeeRecurringAllowance view type as GetEmployeeRecurringAllowancesViewByPayrollMonth.
    ''' </summary>
    <OperationContract()>
    Function GetEmployeePropertyAllowancesViewBeforeCalculation(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal AllowanceMode As String, ByVal PayrollSetup As Entities.PayrollSetup, ByVal EmployeeunitID As Integer, ByVal EmployeeOccupationCode As String, ByVal EmployeeGradeCode As String) As List(Of Entities.Extensions.Views.Payroll.Calculation.EmployeeRecurringAllowance)

#End Region

End Interface
