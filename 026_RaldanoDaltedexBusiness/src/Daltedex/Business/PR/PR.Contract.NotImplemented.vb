Imports System.ServiceModel
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.PR

' Members of IPR that no code of the project calls and that no other file implements.
Namespace Daltedex.Business.PR
    Partial Public Class PR

#Region "Not implemented in the first commit"

        ''' <summary>
        ''' Public and bound to IPR.GetEmployeeProfileMainDetailsView, so it serves both direct
        ''' calls on PR and calls made through the interface. Either way, the body raises
        ''' NotImplementedException before any argument is read.
        ''' </summary>
        Public Function GetEmployeeProfileMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.MainDetails Implements IPR.GetEmployeeProfileMainDetailsView
            ' No query is built on DataContext first, so a call leaves no pending change behind. A
            ' Nothing employee number still gets this exception, not a null error.
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Receives a whole MainDetails view rather than separate keys. The view is never
        ''' inspected, so an update sent through this member stores nothing, and the caller gets
        ''' NotImplementedException.
        ''' </summary>
        Public Sub UpdateEmployeeProfileMainDetails(ByVal EmployeeMainDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.MainDetails) Implements IPR.UpdateEmployeeProfileMainDetails
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Uses the same three-key shape as the other profile readers.
        ''' GetEmployeeCalculatedSocialSecuritySalary does compute a figure for the current payroll
        ''' month, whereas this view member raises NotImplementedException for every employee.
        ''' </summary>
        Public Function GetEmployeeProfileSocialSecurityDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.SocialSecurityDetails Implements IPR.GetEmployeeProfileSocialSecurityDetailsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The SocialSecurityDetails argument is left untouched. Because the call raises
        ''' NotImplementedException, no membership change made through this path is kept.
        ''' </summary>
        Public Sub UpdateEmployeeProfileSocialSecurityDetails(ByVal EmployeeSocialSecurityDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.SocialSecurityDetails) Implements IPR.UpdateEmployeeProfileSocialSecurityDetails
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The contract promises a list of AllowanceIncomeTaxDetails, but no list is built, not
        ''' even an empty one. The exception is raised on entry for any employee.
        ''' </summary>
        Public Function GetEmployeeAllowancesForTaxExmption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.EmployeeProfile.AllowanceIncomeTaxDetails) Implements IPR.GetEmployeeAllowancesForTaxExmption
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The IncomeTaxDetails view carries its own keys, and none of them is read. The caller
        ''' receives NotImplementedException instead of a completed update.
        ''' </summary>
        Public Sub UpdateEmployeeProfileIncomeTaxDetails(ByVal EmployeeIncomeTaxDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.IncomeTaxDetails) Implements IPR.UpdateEmployeeProfileIncomeTaxDetails
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' TaxExemptionAmount is nullable, yet neither Nothing nor a value is examined. Commit has
        ''' no effect, because the method raises NotImplementedException before doing any work.
        ''' </summary>
        Public Sub UpdateEmployeeAllowanceIncomTaxDetails(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal TaxExemptionAmount As Decimal?, ByVal Commit As Boolean) Implements IPR.UpdateEmployeeAllowanceIncomTaxDetails
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Returns the same IncomeTaxDetails type that UpdateEmployeeProfileIncomeTaxDetails
        ''' accepts. Both members raise NotImplementedException, so the pair cannot round-trip
        ''' through IPR.
        ''' </summary>
        Public Function GetEmployeeIncometaxDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.IncomeTaxDetails Implements IPR.GetEmployeeIncometaxDetailsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Reads no service charge setup, unlike GetEmployeeCalculatedSocialSecuritySalary, which
        ''' fetches GetServiceChargeSetup for the property. Every call here raises
        ''' NotImplementedException.
        ''' </summary>
        Public Function GetEmployeeProfileServiceChargeDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.ServiceChargeDetails Implements IPR.GetEmployeeProfileServiceChargeDetailsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The ServiceChargeDetails view passed in is neither validated nor stored, and the call
        ''' ends in NotImplementedException.
        ''' </summary>
        Public Sub UpdateEmployeeProfileServiceChargeDetails(ByVal EmployeeServiceChargeDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.ServiceChargeDetails) Implements IPR.UpdateEmployeeProfileServiceChargeDetails
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' By contrast, GetEmployeeAllowances returns a filtered IQueryable of stored
        ''' EmployeeAllowance entities for the same three keys. This profile view variant returns no
        ''' rows and raises NotImplementedException.
        ''' </summary>
        Public Function GetEmployeeAllowancesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.EmployeeProfile.Allowance) Implements IPR.GetEmployeeAllowancesView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The amount, StartDate, nullable EndDate and Commit are all ignored. Inserting through
        ''' IPR raises NotImplementedException, so no EmployeeAllowance row is created by this
        ''' member.
        ''' </summary>
        Public Sub InsertEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal AllowanceAmount As Decimal, ByVal StartDate As Date, ByVal EndDate As Date?, ByVal Commit As Boolean) Implements IPR.InsertEmployeeAllowance
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' AllowanceCode and OriginalAllowanceCode are both String parameters, and neither is read.
        ''' The update raises NotImplementedException regardless of whether the codes match.
        ''' </summary>
        Public Sub UpdateEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal StartDate As Date, ByVal EndDate As Date?, ByVal AllowanceAmount As Decimal, ByVal OriginalAllowanceCode As String, ByVal Commit As Boolean) Implements IPR.UpdateEmployeeAllowance
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Commit is accepted but unused. A delete requested here raises NotImplementedException,
        ''' so the rows that GetEmployeeAllowances filters stay as they are.
        ''' </summary>
        Public Sub DeleteEmployeeAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal AllowanceCode As String, ByVal Commit As Boolean) Implements IPR.DeleteEmployeeAllowance
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The qualified Entities.Deduction names the stored deduction entity, which differs from
        ''' the EmployeeProfile.Deduction view used by the deduction wrappers. No IQueryable is
        ''' composed; the call throws.
        ''' </summary>
        Public Function GetRecurringDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.Deduction) Implements IPR.GetRecurringDeductions
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Uses the same three keys as the other profile views. The MiscellaneousDetails result is
        ''' never produced, because NotImplementedException is raised on entry.
        ''' </summary>
        Public Function GetEmployeeProfileMiscellaneousDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.EmployeeProfile.MiscellaneousDetails Implements IPR.GetEmployeeProfileMiscellaneousDetailsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The MiscellaneousDetails argument is not read, so none of its values reach the database.
        ''' </summary>
        Public Sub UpdateEmployeeProfileMiscellaneousDetails(ByVal EmployeeMiscellaneousDetails As Entities.Extensions.Views.Payroll.EmployeeProfile.MiscellaneousDetails) Implements IPR.UpdateEmployeeProfileMiscellaneousDetails
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The SalaryTransfer views come from the HR namespace, although this member sits on IPR.
        ''' The list is never iterated, and the call throws NotImplementedException.
        ''' </summary>
        Public Sub UpdateEmployeeSalaryTransfers(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SalaryTransfers As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SalaryTransfer)) Implements IPR.UpdateEmployeeSalaryTransfers
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Returns Transactions.Loan views in the contract, but no loan rows are looked up for the
        ''' employee.
        ''' </summary>
        Public Function GetEmployeeLoansView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Transactions.Loan) Implements IPR.GetEmployeeLoansView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' LoanID is an Integer key here. It is not matched against any stored Loan, and the call
        ''' raises NotImplementedException rather than returning Nothing for an unknown ID.
        ''' </summary>
        Public Function GetLoan(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer) As Loan Implements IPR.GetLoan
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' No installment schedule is generated. A LoanMonths of zero or a negative LoanAmount gets
        ''' the same NotImplementedException, because no argument is checked.
        ''' </summary>
        Public Function GetLoanScheduledInstallmentsByLoanMonths(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal FirstInstallmentMonth As String, ByVal LoanAmount As Decimal, ByVal LoanMonths As Integer) As List(Of LoanInstallment) Implements IPR.GetLoanScheduledInstallmentsByLoanMonths
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Returns a Decimal in the contract, but no cash payments are summed. Even a loan with no
        ''' payments yields the exception, not zero.
        ''' </summary>
        Public Function GetTotalLoanCashPaymentInCurrentMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer) As Decimal Implements IPR.GetTotalLoanCashPaymentInCurrentMonth
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' PaymentAmount and PaymentDate are never applied to any installment. The call raises
        ''' NotImplementedException whatever LoanID is given.
        ''' </summary>
        Public Sub UpdateLoanCashInstallment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As String, ByVal PaymentAmount As Decimal, ByVal PaymentDate As Date) Implements IPR.UpdateLoanCashInstallment
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Sibling of the by-months schedule, keyed instead on MonthlyInstallmentAmount. No
        ''' division of LoanAmount by that amount takes place, so a zero monthly amount causes no
        ''' arithmetic error here.
        ''' </summary>
        Public Function GetLoanScheduledInstallmentsByMonthlyAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal FirstInstallmentMonth As String, ByVal LoanAmount As Decimal, ByVal MonthlyInstallmentAmount As Decimal) As List(Of LoanInstallment) Implements IPR.GetLoanScheduledInstallmentsByMonthlyAmount
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Returns nothing and only throws. A caller that treats the absence of an exception as
        ''' validity will therefore see every loan amount rejected.
        ''' </summary>
        Public Sub ValidateEmployeeLoanAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal LoanAmount As Decimal) Implements IPR.ValidateEmployeeLoanAmount
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The LoanInstallments list is neither shifted nor returned. MonthShifts and FirstPayMonth
        ''' are ignored, and the caller's list is not modified.
        ''' </summary>
        Public Function ShiftLoanInstallments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanInstallments As List(Of LoanInstallment), ByVal MonthShifts As Integer, ByVal FirstPayMonth As String) As List(Of LoanInstallment) Implements IPR.ShiftLoanInstallments
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The loan fields and LoanInstallmentsList are accepted but not persisted, and no Commit
        ''' flag exists on this member. The call raises NotImplementedException.
        ''' </summary>
        Public Sub InsertLoan(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal LoanTypeID As Integer, ByVal FirstInstallmentMonth As String, ByVal LoanAmount As Decimal, ByVal MonthlyInstallmentAmount As Decimal, ByVal LoanInstallmentsList As List(Of LoanInstallment)) Implements IPR.InsertLoan
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Takes the same fields as InsertLoan plus LoanID. Nothing is matched or updated before
        ''' the exception is raised.
        ''' </summary>
        Public Sub UpdateLoan(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer, ByVal EmployeeNumber As String, ByVal LoanTypeID As Integer, ByVal FirstInstallmentMonth As String, ByVal LoanAmount As Decimal, ByVal MonthlyInstallmentAmount As Decimal, ByVal LoanInstallmentsList As List(Of LoanInstallment)) Implements IPR.UpdateLoan
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Only the loan key is taken. No installments or payments are removed, because the body
        ''' throws on entry.
        ''' </summary>
        Public Sub DeleteLoan(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer) Implements IPR.DeleteLoan
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' CancelledAmount is not checked against any payment total, and the call raises
        ''' NotImplementedException.
        ''' </summary>
        Public Sub CancelLoanCashPayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer, ByVal CancelledAmount As Decimal) Implements IPR.CancelLoanCashPayment
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The workflow LoanRequest argument, RequestID and Commit are not read. Posting through
        ''' IPR raises NotImplementedException and creates no loan.
        ''' </summary>
        Public Sub PostLoanRequest(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal RequestID As Integer, ByVal LoanReqyest As Entities.Extensions.WFRequests.LoanRequest, ByVal Commit As Boolean) Implements IPR.PostLoanRequest
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The SalaryAdvanceRequest argument is ignored, so no advance entry is written for the
        ''' employee.
        ''' </summary>
        Public Sub PostAdvanceSalaryRequest(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal RequestID As Integer, ByVal AdvanceSalaryRequest As Entities.Extensions.WFRequests.SalaryAdvanceRequest, ByVal Commit As Boolean) Implements IPR.PostAdvanceSalaryRequest
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' As with the loan amount check, the exception arrives for every AdvanceDate. A caller
        ''' that relies on "no exception means valid" will see all dates rejected.
        ''' </summary>
        Public Sub ValidateAdvanceSalaryRequestDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AdvanceDate As Date) Implements IPR.ValidateAdvanceSalaryRequestDate
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The login employee's property and number are taken separately from PropertyCode. No
        ''' EmployeeType query is composed; the call throws.
        ''' </summary>
        Public Function GetEmployeeTypesForAccuralPaymentsSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) As IQueryable(Of EmployeeType) Implements IPR.GetEmployeeTypesForAccuralPaymentsSheet
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' VacationTypeCode, comma-separated EmployeeTypes and EmployeeStateCode filters are
        ''' accepted but not applied, so no accrual payment rows are built.
        ''' </summary>
        Public Function GetEmployeesMonthlyAccuralPaymentsSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal VacationTypeCode As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.AccuralPayment) Implements IPR.GetEmployeesMonthlyAccuralPaymentsSheetView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Differs from GetMonthlyLaborSheetView, which the contract wrappers forward with the same
        ''' six parameters in the same order. This Employees-prefixed variant raises
        ''' NotImplementedException.
        ''' </summary>
        Public Function GetEmployeesMonthlyLaborSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal EmployeeStateCode As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Sheets.Labor) Implements IPR.GetEmployeesMonthlyLaborSheetView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Returns a single Labor row in the contract. No row for the employee is looked up, and
        ''' the call throws even when labor data exists.
        ''' </summary>
        Public Function GetMonthlyLaborSheetViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Sheets.Labor Implements IPR.GetMonthlyLaborSheetViewByEmployeeNumber
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Unlike GetEmployeesMonthlyAllowancesSheet, no GetHR employee list filtered by UserID,
        ''' currency and state is fetched. The exception comes first.
        ''' </summary>
        Public Function GetEmployeesForLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IPR.GetEmployeesForLaborSheet
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Eight Decimal figures arrive, from HourlyRate through TotalPay. TotalPay is neither
        ''' derived from the others nor checked against them, and nothing is inserted.
        ''' </summary>
        Public Sub InsertMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal HourlyRate As Decimal, ByVal RegularHours As Decimal, ByVal OffHours As Decimal, ByVal RegularPay As Decimal, ByVal ExtraHoursRate As Decimal, ByVal ExtraHours As Decimal, ByVal ExtraPay As Decimal, ByVal TotalPay As Decimal, ByVal Commit As Boolean) Implements IPR.InsertMonthlyPayrollLaborSheet
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Has the same parameters as the insert. No existing labor row is located, and Commit is
        ''' ignored.
        ''' </summary>
        Public Sub UpdateMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal HourlyRate As Decimal, ByVal RegularHours As Decimal, ByVal OffHours As Decimal, ByVal RegularPay As Decimal, ByVal ExtraHoursRate As Decimal, ByVal ExtraHours As Decimal, ByVal ExtraPay As Decimal, ByVal TotalPay As Decimal, ByVal Commit As Boolean) Implements IPR.UpdateMonthlyPayrollLaborSheet
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Keyed by pay month and employee only. The body throws before any delete is attempted.
        ''' </summary>
        Public Sub DeleteMonthlyPayrollLaborSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean) Implements IPR.DeleteMonthlyPayrollLaborSheet
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Same parameter order as the labor sheet view, with UserID last. No Casual rows are
        ''' produced.
        ''' </summary>
        Public Function GetEmployeesMonthlyCasualSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal EmployeeStateCode As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Sheets.Casual) Implements IPR.GetEmployeesMonthlyCasualSheetView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' RegularDays is a Decimal input, and no off days are computed from it. A zero or negative
        ''' value gets the same exception.
        ''' </summary>
        Public Function GetCasualOffDays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal RegularDays As Decimal) As Decimal Implements IPR.GetCasualOffDays
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Neither MonthlyBasicSalary nor ServiceChargeAmount is derived from DailyRate,
        ''' ServiceChargeDailyRate or the day counts. Nothing is stored.
        ''' </summary>
        Public Sub InsertMonthlyPayrollCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal DailyRate As Decimal, ByVal RegularDays As Decimal, ByVal OffDays As Decimal, ByVal MonthlyBasicSalary As Decimal, ByVal ServiceChargeDailyRate As Decimal, ByVal ServiceChargeAmount As Decimal, ByVal Commit As Boolean) Implements IPR.InsertMonthlyPayrollCasualSheet
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Mirrors the casual insert argument for argument. No row is updated, and the call raises
        ''' NotImplementedException.
        ''' </summary>
        Public Sub UpdateMonthlyPayrollCasualSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal DailyRate As Decimal, ByVal RegularDays As Decimal, ByVal OffDays As Decimal, ByVal MonthlyBasicSalary As Decimal, ByVal ServiceChargeDailyRate As Decimal, ByVal ServiceChargeAmount As Decimal, ByVal Commit As Boolean) Implements IPR.UpdateMonthlyPayrollCasualSheet
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' GetNonRecurringAllowances filters GetST().GetAllowances to Recurring = False and,
        ''' optionally, by Inkind. This deduction member has no such filter and simply throws.
        ''' </summary>
        Public Function GetNonRecurringDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.Deduction) Implements IPR.GetNonRecurringDeductions
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Takes the deduction and employee-type codes as lists, unlike the string form below.
        ''' Neither list is read.
        ''' </summary>
        Public Function GetMonthlyDeductionsSheet(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal UserID As Integer, ByVal DeductionList As List(Of String), ByVal EmployeeTypeList As List(Of String), ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Deduction) Implements IPR.GetMonthlyDeductionsSheet
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Mirrors GetEmployeesMonthlyAllowancesSheet's comma-separated Deductions and
        ''' EmployeeTypes strings. None of that splitting or row building happens here;
        ''' NotImplementedException is raised instead.
        ''' </summary>
        Public Function GetEmployeesMonthlyDeductionsSheet(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal UserID As Integer, ByVal Deductions As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Deduction) Implements IPR.GetEmployeesMonthlyDeductionsSheet
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' DeductionsList is accepted as a List, and no per-code amounts are gathered for the
        ''' employee.
        ''' </summary>
        Public Function GetMonthlyDeductionsSheetByEmployeeNumber(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal DeductionsList As List(Of String)) As Entities.Extensions.Views.Payroll.Sheets.Deduction Implements IPR.GetMonthlyDeductionsSheetByEmployeeNumber
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The uploaded EmployeesDeductions rows are not merged into any sheet. The call raises
        ''' NotImplementedException, and the input list is returned to nobody.
        ''' </summary>
        Public Function ImportMonthlyDeductionSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoginPropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal Paymonth As String, ByVal CurrencyCode As String, ByVal Deductions As String, ByVal EmployeeTypeList As String, ByVal EmployeeStateCode As String, ByVal EmployeesDeductions As System.Collections.Generic.List(Of Entities.Extensions.Views.Payroll.Sheets.Deduction)) As List(Of Entities.Extensions.Views.Payroll.Sheets.Deduction) Implements IPR.ImportMonthlyDeductionSheet
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The sheet row and Commit flag are ignored, so no monthly deduction amounts are saved.
        ''' </summary>
        Public Sub UpdateMonthlyDeductionSheet(ByVal MonthlyDeductionSheet As Entities.Extensions.Views.Payroll.Sheets.Deduction, ByVal Commit As Boolean) Implements IPR.UpdateMonthlyDeductionSheet
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The many-employee sheet is built by GetEmployeesMonthlyAllowancesSheet. This
        ''' single-employee form takes a List of codes rather than a comma-separated string, and it
        ''' raises NotImplementedException.
        ''' </summary>
        Public Function GetMonthlyAllowancesSheetByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal AllowancesList As List(Of String)) As Entities.Extensions.Views.Payroll.Sheets.Allowance Implements IPR.GetMonthlyAllowancesSheetByEmployeeNumber
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Shares its parameter order with GetOvertimeSheetViewByDocumentNumber, which the contract
        ''' wrappers forward to working code. This Employees-prefixed variant throws.
        ''' </summary>
        Public Function GetEmployeesOvertimeDocumentSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Overtime) Implements IPR.GetEmployeesOvertimeDocumentSheetView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Adds the EmployeeTypes and EmployeeStateCode filters to the overtime document view. No
        ''' OvertimeSheetWithAssignedRate rows are built.
        ''' </summary>
        Public Function GetEmployeesOvertimeWithAssignedRateDocumentSheetView(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.OvertimeSheetWithAssignedRate) Implements IPR.GetEmployeesOvertimeWithAssignedRateDocumentSheetView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Takes the document, user, currency and filters like the city ledger sheet, but no
        ''' Advance rows are produced.
        ''' </summary>
        Public Function GetEmployeesSalaryAdvanceDocumentSheetView(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Advance) Implements IPR.GetEmployeesSalaryAdvanceDocumentSheetView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Keyed by pay month and employee. No salary advance rows are read for that employee.
        ''' </summary>
        Public Function GetSalaryAdvanceSheetViewByEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.Advance) Implements IPR.GetSalaryAdvanceSheetViewByEmployee
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Returns one Advance row in the contract. The call throws rather than returning Nothing
        ''' when no row exists.
        ''' </summary>
        Public Function GetSalaryAdvanceDocumentSheetViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Sheets.Advance Implements IPR.GetSalaryAdvanceDocumentSheetViewByEmployeeNumber
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The contract promises a List of document numbers, but no list is built, not even an
        ''' empty one for a month without advances.
        ''' </summary>
        Public Function GetAdvancesDocuments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of String) Implements IPR.GetAdvancesDocuments
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Returns a Boolean in the contract. Callers get NotImplementedException rather than False
        ''' for an unknown document.
        ''' </summary>
        Public Function AdvanceDocumentExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String) As Boolean Implements IPR.AdvanceDocumentExists
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Returns a stored MonthlyPayrollAdvance in the contract. Compare GetCityLedger, which
        ''' uses SingleOrDefault on the same five keys, whereas this one throws.
        ''' </summary>
        Public Function GetAdvance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As MonthlyPayrollAdvance Implements IPR.GetAdvance
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' No allowed amount is computed from the employee's salary. The call raises
        ''' NotImplementedException for every employee and month.
        ''' </summary>
        Public Function GetEmployeeAllowedAdvanceSalaryAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String) As Decimal Implements IPR.GetEmployeeAllowedAdvanceSalaryAmount
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' A validation that only throws, so every AdvanceAmount and SalaryAdvanceDate is
        ''' effectively rejected for callers that rely on exceptions.
        ''' </summary>
        Public Sub ValidateSalaryAdvanceAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SalaryAdvanceDate As Date, ByVal AdvanceAmount As Decimal) Implements IPR.ValidateSalaryAdvanceAmount
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The Employees dictionary maps employee number to amount. It is not read, and no Advance
        ''' rows are returned.
        ''' </summary>
        Public Function ImportSalaryAdvanceSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoginPropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal CurrencyCode As String, ByVal EmployeeTypesCode As String, ByVal EmployeeStateCode As String, ByVal Employees As System.Collections.Generic.Dictionary(Of String, Decimal)) As List(Of Entities.Extensions.Views.Payroll.Sheets.Advance) Implements IPR.ImportSalaryAdvanceSheet
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Amount and Commit are ignored. No MonthlyPayrollAdvance row is added for the document.
        ''' </summary>
        Public Sub InsertAdvance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal Amount As Decimal, ByVal Commit As Boolean) Implements IPR.InsertAdvance
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' OriginalEmployeeNumber and NewEmployeeNumber are both String, and neither is used. The
        ''' update throws.
        ''' </summary>
        Public Sub UpdateAdvance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal OriginalEmployeeNumber As String, ByVal NewEmployeeNumber As String, ByVal NewAmount As Decimal, ByVal Commit As Boolean) Implements IPR.UpdateAdvance
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Uses the same five keys as GetAdvance. Nothing is removed before the exception.
        ''' </summary>
        Public Sub DeleteAdvance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean) Implements IPR.DeleteAdvance
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Only the single-entry lookup GetCityLedger reads MonthlyPayrollCityLedgerPrst. This
        ''' document sheet builds no CityLedger rows and throws.
        ''' </summary>
        Public Function GetEmployeesCityLedgerDocumentSheetView(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal EmployeeTypes As String, ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger) Implements IPR.GetEmployeesCityLedgerDocumentSheetView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Unlike the method above, this one takes EmployeeTypes as a List rather than a
        ''' comma-separated string. Neither form is read.
        ''' </summary>
        Public Function GetCityLedgerSheetViewByDocumentNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal UserID As Integer, ByVal CurrencyCode As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger) Implements IPR.GetCityLedgerSheetViewByDocumentNumber
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The Employees dictionary of number to amount is not merged with any existing city ledger
        ''' entries, so the import returns nothing and throws.
        ''' </summary>
        Public Function ImportCityLedgerSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoginPropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal CurrencyCode As String, ByVal EmployeeTypesCode As String, ByVal EmployeeStateCode As String, ByVal Employees As System.Collections.Generic.Dictionary(Of String, Decimal)) As List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger) Implements IPR.ImportCityLedgerSheet
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Amount, Notes and Commit are ignored. Afterwards, GetCityLedger still returns Nothing
        ''' for this key, since no entry is inserted.
        ''' </summary>
        Public Sub InsertCityLedger(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal Amount As Decimal, ByVal Notes As String, ByVal Commit As Boolean) Implements IPR.InsertCityLedger
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Takes original and new employee numbers as well as the new amount and notes. None of
        ''' these reaches the ledger.
        ''' </summary>
        Public Sub UpdateCityLedger(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal OriginalEmployeeNumber As String, ByVal NewEmployeeNumber As String, ByVal NewAmount As Decimal, ByVal NewNotes As String, ByVal Commit As Boolean) Implements IPR.UpdateCityLedger
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Uses the same five keys as GetCityLedger. The entry that GetCityLedger would find is
        ''' left in place.
        ''' </summary>
        Public Sub DeleteCityLedger(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean) Implements IPR.DeleteCityLedger
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Filters by EmployeeTypes list, state, currency and login employee, but no SalaryIncrease
        ''' rows are built.
        ''' </summary>
        Public Function GetSalaryIncreasesSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String, ByVal CurrencyCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease) Implements IPR.GetSalaryIncreasesSheetView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Has the same parameters as GetSalaryIncreasesSheetView, and it throws in the same way.
        ''' </summary>
        Public Function GetEmployeesSalaryIncreasesSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String, ByVal CurrencyCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease) Implements IPR.GetEmployeesSalaryIncreasesSheetView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The SalaryIncreaseSheet list is neither validated nor stored, and the login employee's
        ''' identity is unused.
        ''' </summary>
        Public Sub UpdateSalaryIncreaesSheet(ByVal ClusterCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal SalaryIncreaseSheet As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease)) Implements IPR.UpdateSalaryIncreaesSheet
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The uploaded SalaryIncreases are not merged with any existing sheet, and no list is
        ''' returned.
        ''' </summary>
        Public Function ImportSalaryIncreasesSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String, ByVal CurrencyCode As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String, ByVal SalaryIncreases As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease)) As List(Of Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease) Implements IPR.ImportSalaryIncreasesSheet
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Note that the parameter here is PayrollMonth, not PayMonth. No prepayment MainDetails
        ''' rows are gathered for the user.
        ''' </summary>
        Public Function GetEmployeePrepaymentsViewByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayrollMonth As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.MainDetails) Implements IPR.GetEmployeePrepaymentsViewByPayrollMonth
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Keyed by PrepaymentID alone within the property. The call throws rather than returning
        ''' Nothing for an unknown ID.
        ''' </summary>
        Public Function GetEmployeePrepaymentView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer) As Entities.Extensions.Views.Payroll.Precalculation.Prepayment.MainDetails Implements IPR.GetEmployeePrepaymentView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Filtered by UserID in the contract, but no GetHR employee query is made.
        ''' </summary>
        Public Function GetEmployeesForPrepayments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IPR.GetEmployeesForPrepayments
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Returns PayrollMonth entities in the contract. No months are selected for the
        ''' prepayment.
        ''' </summary>
        Public Function GetPayrollMonthsForPrepaymentCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer) As List(Of PayrollMonth) Implements IPR.GetPayrollMonthsForPrepaymentCalculation
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' PrepaymentVacationsList and UserID are ignored, so no prepayment is created for the
        ''' employee.
        ''' </summary>
        Public Sub InsertEmployeePrepayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PrepaymentVacationsList As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.PrepaymentVacation), ByVal UserID As Integer) Implements IPR.InsertEmployeePrepayment
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The parameter is spelled UserId here, which VB treats the same as UserID. Nothing is
        ''' updated.
        ''' </summary>
        Public Sub UpdateEmployeePrepayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer, ByVal PrepaymentVacationsList As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.PrepaymentVacation), ByVal UserId As Integer) Implements IPR.UpdateEmployeePrepayment
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' No prepayment is removed, because the body throws on entry.
        ''' </summary>
        Public Sub DeleteEmployeePrepayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer, ByVal UserID As Integer) Implements IPR.DeleteEmployeePrepayment
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' No CalculationDetails are computed for the given prepayment and payroll month.
        ''' </summary>
        Public Function GetEmployeePrepaymentCalculationDetails(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer, ByVal PayrollMonth As String) As Entities.Extensions.Views.Payroll.Precalculation.Prepayment.CalculationDetails Implements IPR.GetEmployeePrepaymentCalculationDetails
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The CalculationDetails argument is not saved. The call raises NotImplementedException.
        ''' </summary>
        Public Sub SaveEmployeePrepaymentCalculation(ByVal PrepaymentCalculationDetails As Entities.Extensions.Views.Payroll.Precalculation.Prepayment.CalculationDetails) Implements IPR.SaveEmployeePrepaymentCalculation
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' One of two overloads that both implement IPR.EmployeeHasMonthlyPayrollInClosedMonth. VB
        ''' pairs each overload with the interface member of the same signature, here the three
        ''' keys.
        ''' </summary>
        Public Function EmployeeHasMonthlyPayrollInClosedMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Boolean Implements IPR.EmployeeHasMonthlyPayrollInClosedMonth
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' This overload takes the Employee entity itself, which is the shape
        ''' GetEmployeeCalculatedSocialSecuritySalary uses when it fetches the employee first. Both
        ''' overloads throw rather than returning False.
        ''' </summary>
        Public Function EmployeeHasMonthlyPayrollInClosedMonth(ByVal Employee As Employee) As Boolean Implements IPR.EmployeeHasMonthlyPayrollInClosedMonth
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Unlike GetEmployeesMonthlyAllowancesSheet, no user-visible employees are fetched for the
        ''' month, and no MainDetails rows are built.
        ''' </summary>
        Public Function GetPayrollCalculationEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UserID As Integer) As List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails) Implements IPR.GetPayrollCalculationEmployeesView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Adds a UnitID filter to the calculation employees view. The filter is never applied.
        ''' </summary>
        Public Function GetPayrollCalculationEmployeesViewByAdminUnit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UserID As Integer, ByVal UnitID As Integer) As List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails) Implements IPR.GetPayrollCalculationEmployeesViewByAdminUnit
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Returns a month-level ServiceChargeDetails in the contract. No service charge setup is
        ''' read.
        ''' </summary>
        Public Function GetPayrollCalculationServiceChargeDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Entities.Extensions.Views.Payroll.Calculation.Month.ServiceChargeDetails Implements IPR.GetPayrollCalculationServiceChargeDetailsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Takes only the month keys. No preparation steps run before the exception.
        ''' </summary>
        Public Sub PrepareForPayrollCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) Implements IPR.PrepareForPayrollCalculation
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The EmployeesList, nullable ServiceChargeAmount and MealsAmount, and both social
        ''' security flags are all ignored. No calculation starts.
        ''' </summary>
        Public Sub StartPayrollCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeesList As List(Of String), ByVal ServiceChargeAmount As Decimal?, ByVal MealsAmount As Decimal?, ByVal CalculateSocialSecuritySalary As Boolean, ByVal CalculateSocialSecuritySalaryForNewHires As Boolean) Implements IPR.StartPayrollCalculation
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Returns per-employee CalculationDetails in the contract. GetEmployeeMonthlyPayroll,
        ''' which the social security salary member uses, is not consulted here.
        ''' </summary>
        Public Function GetEmployeePayrollCalculationDetails(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.Payroll.Calculation.Employee.CalculationDetails Implements IPR.GetEmployeePayrollCalculationDetails
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The Notes string is not written to the employee's monthly payroll row.
        ''' </summary>
        Public Sub UpdateEmployeeMonthlyPayrollNotes(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal Notes As String) Implements IPR.UpdateEmployeeMonthlyPayrollNotes
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' EmployeesList has no ByVal keyword, but VB passes it by value anyway. The request is not
        ''' recorded.
        ''' </summary>
        Public Sub RequestPayrollCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal RequestedByEmployeeNumber As String, EmployeesList As List(Of String), ByVal CalculateSocialSecuritySalary As Boolean, ByVal CalculateSocialSecuritySalaryForNewHires As Boolean) Implements IPR.RequestPayrollCalculation
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' UserID is taken, but no month calculation data is refreshed.
        ''' </summary>
        Public Sub UpdatePayrollMonthCalculationData(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UserID As Integer) Implements IPR.UpdatePayrollMonthCalculationData
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The VoucherTypeCode filter is ignored. No voucher MainDetails rows are returned.
        ''' </summary>
        Public Function GetBOVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal VoucherTypeCode As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails) Implements IPR.GetBOVoucherView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Uses the same keys as the voucher view. No error log rows are read.
        ''' </summary>
        Public Function GetBOVoucherErrorLogView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal VoucherTypeCode As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.ErrorLog) Implements IPR.GetBOVoucherErrorLogView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Keyed by month only. No payroll voucher rows are produced.
        ''' </summary>
        Public Function GetPayrollVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.Payroll) Implements IPR.GetPayrollVoucherView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' No differences between the voucher and employee figures are computed.
        ''' </summary>
        Public Function GetPayrollVoucherDifferenceViewAgainstEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.PayrollDifference) Implements IPR.GetPayrollVoucherDifferenceViewAgainstEmployee
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Returns a BOPayrollVoucherDifferenceTypes value in the contract. The call throws instead
        ''' of returning any member of that enum.
        ''' </summary>
        Public Function PayrollVoucherDifferenceExist(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Entities.Extensions.Constants.BOPayrollVoucherDifferenceTypes Implements IPR.PayrollVoucherDifferenceExist
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' No vacation differences are computed for the month.
        ''' </summary>
        Public Function GetPayrollVoucherDifferenceViewAgainstVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.PayrollDifference) Implements IPR.GetPayrollVoucherDifferenceViewAgainstVacation
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The login employee's property and number are taken for the voucher, but no voucher is
        ''' created.
        ''' </summary>
        Public Sub CreatePayrollVoucher(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) Implements IPR.CreatePayrollVoucher
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' No accrual vacation voucher rows are built.
        ''' </summary>
        Public Function GetAccrualVacationVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.AccrualVacation) Implements IPR.GetAccrualVacationVoucherView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Has the same signature shape as CreatePayrollVoucher. It creates nothing.
        ''' </summary>
        Public Sub CreateAccrualVacationVoucher(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) Implements IPR.CreateAccrualVacationVoucher
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Both vacation lists are accepted. Neither list is compared nor modified, and no
        ''' reconciled list is returned.
        ''' </summary>
        Public Function GetMonthlyPayrollVacationCostReconciliation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), ByVal PreviousMonthlyPayrollVacations As List(Of MonthlyPayrollVacation)) As List(Of Entities.MonthlyPayrollVacation) Implements IPR.GetMonthlyPayrollVacationCostReconciliation
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' No head count voucher rows are produced for the month.
        ''' </summary>
        Public Function GetHeadCountVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails) Implements IPR.GetHeadCountVoucherView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The login employee is ignored, and no head count voucher is created.
        ''' </summary>
        Public Sub CreateHeadCountVoucher(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) Implements IPR.CreateHeadCountVoucher
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' No indemnity voucher rows are built.
        ''' </summary>
        Public Function GetIndemnityVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails) Implements IPR.GetIndemnityVoucherView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' No indemnity voucher is written.
        ''' </summary>
        Public Sub CreateIndemnityVoucher(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) Implements IPR.CreateIndemnityVoucher
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' No accrual ticket voucher rows are returned.
        ''' </summary>
        Public Function GetAccrualTicketVoucherView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.MainDetails) Implements IPR.GetAccrualTicketVoucherView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' No accrual ticket voucher is created for the month.
        ''' </summary>
        Public Sub CreateAccrualTicketVoucher(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) Implements IPR.CreateAccrualTicketVoucher
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Unlike PayrollMonthIsClosed, which the allowance sheet calls for the same keys, this
        ''' view produces no closure details.
        ''' </summary>
        Public Function GetMonthClosureMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Entities.Extensions.Views.Payroll.MonthClosure.MainDetails Implements IPR.GetMonthClosureMainDetailsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The BackupDatabase flag and UserId are ignored. No backup or closure runs.
        ''' </summary>
        Public Sub StartMonthClosure(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal BackupDatabase As Boolean, ByVal UserId As Integer) Implements IPR.StartMonthClosure
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' PayMonthFirstDate is not compared with any month's dates. Only GetCurrentPayrollMonth,
        ''' used elsewhere in PR, yields a PayrollMonth.
        ''' </summary>
        Public Function GetPerviousPayrollMonthByFirstDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonthFirstDate As Date) As PayrollMonth Implements IPR.GetPerviousPayrollMonthByFirstDate
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' No CurrencyExchangaRate rows are built for the month.
        ''' </summary>
        Public Function GetPayrollMonthCurrencyExchangeRatesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Calculation.Month.CurrencyExchangaRate) Implements IPR.GetPayrollMonthCurrencyExchangeRatesView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The EndDate, nullable ServiceChargeAmount and MonthlyExchangeRatesList are all ignored,
        ''' so the payroll month stays as stored.
        ''' </summary>
        Public Sub UpdatePayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EndDate As Date, ByVal ServiceChargeAmount As Decimal?, ByVal MonthlyExchangeRatesList As List(Of MonthlyExchangeRate)) Implements IPR.UpdatePayrollMonth
            Throw New NotImplementedException()
        End Sub

#End Region

    End Class
End Namespace
