' Builds overtime sheets and loan payment totals for the payroll part of the PR class. The two
' month-based overtime readers first turn a company grouping into cluster and property codes and a
' payroll month into overtime document numbers. They then load the matching overtime rows for one
' compensation method, flag each employee as blocked through GetST, and project the rows into
' sheet views. The two transaction-based readers take rows that are already loaded and do only the
' flagging and projection, producing the same view shapes. The two loan methods sum the payments
' for a grouping whose installment month starts on or before a given date.
Imports System.Data.Entity
Imports System.Transactions
Imports System.Data.Objects
Imports System.Linq.Dynamic
Imports Raldano.Bayan.Base

Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "OvertimeType"
#Region "Select"


        ''' <summary>
        ''' Reads overtime rows with compensation method 2 for the given grouping and payroll month,
        ''' and returns them as Overtime sheet rows carrying rate, hours, days and salary. The
        ''' result is an empty list when no document number, cluster or property matches.
        ''' </summary>
        Public Function GetOvertimewithcalculatedRate(ByVal CompanyGrouping As Guid, ByVal PayrollMonth As String) As System.Collections.Generic.List(Of Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.Overtime) Implements Raldano.Bayan.Interfaces.PR.IPR.GetOvertimewithcalculatedRate

            Dim ClustersCodes As List(Of String)
            Dim PropertyCodes As List(Of String)
            Dim OvertimeDocumentNumbers As List(Of String)

            Dim Overtimes As List(Of Entities.Overtime)


            ' Both code lists come from the grouping. A row passes only if its cluster code is in
            ' the first list and its property code is in the second, and each code is tested
            ' against its own list, not as a pair.
            ClustersCodes = GetPR().GetClustersCodesbyCompanyGrouping(CompanyGrouping)
            PropertyCodes = GetPR().GetPropertiesCodesbyCompanyGrouping(CompanyGrouping)
            ' Only overtime documents returned for this payroll month are read. The join on
            ' document number keeps a row once for each time its number appears in this list.
            OvertimeDocumentNumbers = GetPR.GetSalaryOvertimeDocumentsByPayrollMonth(PayrollMonth)
            ' ToList runs the database query here, so the blocked check below runs in memory with
            ' one call per row, instead of being part of the query.
            Overtimes = (From Overtime1 In DataContext.Set(Of Entities.Overtime)()
                        Join OvertimeNumber In OvertimeDocumentNumbers On OvertimeNumber Equals Overtime1.DocumentNumber
                        Where ClustersCodes.Contains(Overtime1.ClusterCode) AndAlso PropertyCodes.Contains(Overtime1.PropertyCode) AndAlso
                        (Overtime1.CompansationMethodID = 2)
                        Select Overtime1).ToList

            ' Pairs each row with its blocked flag. The anonymous items expose the row as O and
            ' the flag as Blocked, and the projection reads them through Overtime1.O and
            ' Overtime1.Blocked.
            Dim OvertimeSheet = (From O In Overtimes
                            Let Blocked = GetST.EmployeeIsBlocked(O.ClusterCode, O.PropertyCode, O.EmployeeNumber)).ToList

            ' Employee names, unit and state are read through the Employee navigation, so every
            ' row's employee needs a UnitOccupation with an AdminUnit or the projection throws.
            ' OTDays and OTSalary are nullable on the entity and become 0 when they have no value.
            Return (From Overtime1 In OvertimeSheet
                    Select New Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.Overtime With {
                    .ClusterCode = Overtime1.O.ClusterCode,
                    .PropertyCode = Overtime1.O.PropertyCode,
                    .PayMonth = Overtime1.O.PayMonth,
                    .OTDate = Overtime1.O.OTDate,
                    .DocumentNumber = Overtime1.O.DocumentNumber,
                    .EmployeeNumber = Overtime1.O.EmployeeNumber,
                    .EmployeeShortName = Overtime1.O.Employee.EmployeeShortName,
                    .EmployeeShortNameAlternate = Overtime1.O.Employee.EmployeeShortNameAlternate,
                    .EmployeeStandardName = Overtime1.O.Employee.EmployeeStandardName,
                    .EmployeeStandardNameAlternate = Overtime1.O.Employee.EmployeeStandardNameAlternate,
                    .EmployeeFullName = Overtime1.O.Employee.EmployeeFullName,
                    .EmployeeFullNameAlternate = Overtime1.O.Employee.EmployeeFullNameAlternate,
                    .UnitID = Overtime1.O.Employee.UnitOccupation.UnitID,
                    .UnitName = Overtime1.O.Employee.UnitOccupation.AdminUnit.UnitName,
                    .UnitNameAlternate = Overtime1.O.Employee.UnitOccupation.AdminUnit.UnitNameAlternate,
                    .OnVacation = Overtime1.O.Employee.OnVacation,
                    .Blocked = Overtime1.Blocked,
                    .Accrued = Overtime1.O.Accrued,
                    .OTTypeCode = Overtime1.O.OTTypeCode,
                    .OTRate = Overtime1.O.OTRate,
                    .OTHours = Overtime1.O.OTHours,
                    .OTDays = Overtime1.O.OTDays.GetValueOrDefault,
                    .AddedByTK = Overtime1.O.AddedByTK,
                    .EmployeeStateCode = Overtime1.O.Employee.EmployeeStateCode,
                    .SuspendSalary = SuspnededEmployee,
                    .PayRate = Overtime1.O.PayRate,
                    .OTSalary = Overtime1.O.OTSalary.GetValueOrDefault,
                    .CompensationMethodID = Overtime1.O.CompansationMethodID}).ToList

        End Function

        ''' <summary>
        ''' Selects rows the same way as GetOvertimewithcalculatedRate but for compensation method
        ''' 3. It returns the narrower OvertimeSheetWithAssignedRate rows, which carry hours and pay
        ''' rate but no overtime type, rate, days, salary or accrual fields.
        ''' </summary>
        Public Function GetOvertimewithReviewedRate(ByVal CompanyGrouping As Guid, ByVal PayrollMonth As String) As System.Collections.Generic.List(Of Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.OvertimeSheetWithAssignedRate) Implements Raldano.Bayan.Interfaces.PR.IPR.GetOvertimewithReviewedRate

            Dim ClustersCodes As List(Of String)
            Dim PropertyCodes As List(Of String)
            Dim OvertimeDocumentNumbers As List(Of String)

            Dim Overtimes As List(Of Entities.Overtime)

            ClustersCodes = GetPR().GetClustersCodesbyCompanyGrouping(CompanyGrouping)
            PropertyCodes = GetPR().GetPropertiesCodesbyCompanyGrouping(CompanyGrouping)
            OvertimeDocumentNumbers = GetPR.GetSalaryOvertimeDocumentsByPayrollMonth(PayrollMonth)

            ' The filter on CompansationMethodID = 3 is the only difference from the
            ' calculated-rate query; the code lists and the document join behave the same way.
            Overtimes = (From Overtime1 In DataContext.Set(Of Entities.Overtime)()
                        Join OvertimeNumber In OvertimeDocumentNumbers On OvertimeNumber Equals Overtime1.DocumentNumber
                        Where ClustersCodes.Contains(Overtime1.ClusterCode) AndAlso PropertyCodes.Contains(Overtime1.PropertyCode) AndAlso
                        (Overtime1.CompansationMethodID = 3)
                        Select Overtime1).ToList

            Dim OvertimeSheet = (From O In Overtimes
                            Let Blocked = GetST.EmployeeIsBlocked(O.ClusterCode, O.PropertyCode, O.EmployeeNumber)).ToList

            ' This projection sets EmployeeStateCode, OnVacation, Blocked, OTHours and PayRate
            ' alongside the names and unit. SuspendSalary, OTSalary and CompensationMethodID are
            ' not set here, unlike in the calculated-rate sheet.
            Return (From Overtime1 In OvertimeSheet
                    Select New Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.OvertimeSheetWithAssignedRate With {
                    .ClusterCode = Overtime1.O.ClusterCode,
                    .PropertyCode = Overtime1.O.PropertyCode,
                    .PayMonth = Overtime1.O.PayMonth,
                    .OTDate = Overtime1.O.OTDate,
                    .DocumentNumber = Overtime1.O.DocumentNumber,
                    .EmployeeNumber = Overtime1.O.EmployeeNumber,
                    .EmployeeShortName = Overtime1.O.Employee.EmployeeShortName,
                    .EmployeeShortNameAlternate = Overtime1.O.Employee.EmployeeShortNameAlternate,
                    .EmployeeStandardName = Overtime1.O.Employee.EmployeeStandardName,
                    .EmployeeStandardNameAlternate = Overtime1.O.Employee.EmployeeStandardNameAlternate,
                    .EmployeeFullName = Overtime1.O.Employee.EmployeeFullName,
                    .EmployeeFullNameAlternate = Overtime1.O.Employee.EmployeeFullNameAlternate,
                    .UnitID = Overtime1.O.Employee.UnitOccupation.UnitID,
                    .UnitName = Overtime1.O.Employee.UnitOccupation.AdminUnit.UnitName,
                    .UnitNameAlternate = Overtime1.O.Employee.UnitOccupation.AdminUnit.UnitNameAlternate,
                    .EmployeeStateCode = Overtime1.O.Employee.EmployeeStateCode,
                    .OnVacation = Overtime1.O.Employee.OnVacation,
                    .Blocked = Overtime1.Blocked,
                    .OTHours = Overtime1.O.OTHours,
                    .PayRate = Overtime1.O.PayRate}).ToList
        End Function

        ''' <summary>
        ''' Turns overtime rows the caller already holds into Overtime sheet rows with no grouping,
        ''' month or compensation method filter, so the caller decides which rows appear. The output
        ''' fields match GetOvertimewithcalculatedRate field for field.
        ''' </summary>
        Public Function GetSalaryOvertimewithcalculatedRatebyTransaction(ByVal CompanyGrouping As Guid, ByVal Overtimes As List(Of Entities.Overtime)) As System.Collections.Generic.List(Of Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.Overtime) Implements Raldano.Bayan.Interfaces.PR.IPR.GetSalaryOvertimewithcalculatedRatebyTransaction

            ' The blocked check runs once per passed row in memory, as in the month-based readers.
            ' An empty input list gives an empty result.
            Dim OvertimeSheet = (From O In Overtimes
                            Let Blocked = GetST.EmployeeIsBlocked(O.ClusterCode, O.PropertyCode, O.EmployeeNumber)).ToList

            Return (From Overtime1 In OvertimeSheet
                    Select New Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.Overtime With {
                    .ClusterCode = Overtime1.O.ClusterCode,
                    .PropertyCode = Overtime1.O.PropertyCode,
                    .PayMonth = Overtime1.O.PayMonth,
                    .OTDate = Overtime1.O.OTDate,
                    .DocumentNumber = Overtime1.O.DocumentNumber,
                    .EmployeeNumber = Overtime1.O.EmployeeNumber,
                    .EmployeeShortName = Overtime1.O.Employee.EmployeeShortName,
                    .EmployeeShortNameAlternate = Overtime1.O.Employee.EmployeeShortNameAlternate,
                    .EmployeeStandardName = Overtime1.O.Employee.EmployeeStandardName,
                    .EmployeeStandardNameAlternate = Overtime1.O.Employee.EmployeeStandardNameAlternate,
                    .EmployeeFullName = Overtime1.O.Employee.EmployeeFullName,
                    .EmployeeFullNameAlternate = Overtime1.O.Employee.EmployeeFullNameAlternate,
                    .UnitID = Overtime1.O.Employee.UnitOccupation.UnitID,
                    .UnitName = Overtime1.O.Employee.UnitOccupation.AdminUnit.UnitName,
                    .UnitNameAlternate = Overtime1.O.Employee.UnitOccupation.AdminUnit.UnitNameAlternate,
                    .OnVacation = Overtime1.O.Employee.OnVacation,
                    .Blocked = Overtime1.Blocked,
                    .Accrued = Overtime1.O.Accrued,
                    .OTTypeCode = Overtime1.O.OTTypeCode,
                    .OTRate = Overtime1.O.OTRate,
                    .OTHours = Overtime1.O.OTHours,
                    .OTDays = Overtime1.O.OTDays.GetValueOrDefault,
                    .AddedByTK = Overtime1.O.AddedByTK,
                    .EmployeeStateCode = Overtime1.O.Employee.EmployeeStateCode,
                    .SuspendSalary = SuspnededEmployee,
                    .PayRate = Overtime1.O.PayRate,
                    .OTSalary = Overtime1.O.OTSalary.GetValueOrDefault,
                    .CompensationMethodID = Overtime1.O.CompansationMethodID}).ToList
        End Function


        ''' <summary>
        ''' Transaction counterpart of GetOvertimewithReviewedRate. It takes the caller's rows
        ''' unfiltered and returns the assigned-rate sheet shape with the same fields that method
        ''' sets.
        ''' </summary>
        Public Function GetSalaryOvertimewithReviewedRatebyTransaction(ByVal CompanyGrouping As Guid, ByVal Overtimes As List(Of Entities.Overtime)) As System.Collections.Generic.List(Of Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.OvertimeSheetWithAssignedRate) Implements Raldano.Bayan.Interfaces.PR.IPR.GetSalaryOvertimewithReviewedRatebyTransaction

            Dim OvertimeSheet = (From O In Overtimes
                            Let Blocked = GetST.EmployeeIsBlocked(O.ClusterCode, O.PropertyCode, O.EmployeeNumber)).ToList

            Return (From Overtime1 In OvertimeSheet
                    Select New Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.OvertimeSheetWithAssignedRate With {
                    .ClusterCode = Overtime1.O.ClusterCode,
                    .PropertyCode = Overtime1.O.PropertyCode,
                    .PayMonth = Overtime1.O.PayMonth,
                    .OTDate = Overtime1.O.OTDate,
                    .DocumentNumber = Overtime1.O.DocumentNumber,
                    .EmployeeNumber = Overtime1.O.EmployeeNumber,
                    .EmployeeShortName = Overtime1.O.Employee.EmployeeShortName,
                    .EmployeeShortNameAlternate = Overtime1.O.Employee.EmployeeShortNameAlternate,
                    .EmployeeStandardName = Overtime1.O.Employee.EmployeeStandardName,
                    .EmployeeStandardNameAlternate = Overtime1.O.Employee.EmployeeStandardNameAlternate,
                    .EmployeeFullName = Overtime1.O.Employee.EmployeeFullName,
                    .EmployeeFullNameAlternate = Overtime1.O.Employee.EmployeeFullNameAlternate,
                    .UnitID = Overtime1.O.Employee.UnitOccupation.UnitID,
                    .UnitName = Overtime1.O.Employee.UnitOccupation.AdminUnit.UnitName,
                    .UnitNameAlternate = Overtime1.O.Employee.UnitOccupation.AdminUnit.UnitNameAlternate,
                    .EmployeeStateCode = Overtime1.O.Employee.EmployeeStateCode,
                    .OnVacation = Overtime1.O.Employee.OnVacation,
                    .Blocked = Overtime1.Blocked,
                    .OTHours = Overtime1.O.OTHours,
                    .PayRate = Overtime1.O.PayRate}).ToList
        End Function

#End Region

#End Region


        ''' <summary>
        ''' Totals loan payments for every loan in the grouping's clusters and properties whose
        ''' installment payroll month begins on or before ToDate. Returns 0 when nothing matches,
        ''' because Sum over an empty list is 0.
        ''' </summary>
        Public Function GetLoanPaymentPerforMonthPosted(ByVal CompanyGrouping As Guid, ByVal ToDate As Date) As Decimal
            Dim Loans As List(Of Loan)

            Dim ClusterCodes As List(Of String)
            Dim PropertiesCodes As List(Of String)

            Dim AllPayments As List(Of LoanPayment)

            ' The grouping's codes filter loans by cluster and by property independently, as in
            ' the overtime readers.
            ClusterCodes = GetPR().GetClustersCodesbyCompanyGrouping(CompanyGrouping)
            PropertiesCodes = GetPR().GetPropertiesCodesbyCompanyGrouping(CompanyGrouping)
            ' Loans are loaded into memory first. Payments and their installments are then reached
            ' through navigation properties of these loaded loans.
            Loans = (From Loan1 In DataContext.Set(Of Loan)()
                     Where ClusterCodes.Contains(Loan1.ClusterCode) AndAlso PropertiesCodes.Contains(Loan1.PropertyCode)
                     Select Loan1).ToList

            ' Flattens each loan's payment collection into one list, so a loan with three payments
            ' contributes three entries and a loan with none contributes nothing.
            AllPayments = ((From Installment In Loans
                              Let LoanPayments = Installment.LoanPayments
                              Select LoanPayments).ToList).SelectMany(Function(InstallmentPayments) InstallmentPayments).ToList
            ' Every payment must have a LoanInstallment. Its payroll month text is kept beside the
            ' payment for the date parsing below.
            Dim InstallmentsPayments = (From Payment In AllPayments
                                    Let InstallmentPayrollMonth = Payment.LoanInstallment.InstallmentPayrollMonth).ToList
            ' The month text is split on the slash: the part before it is the month and the part
            ' after it is the year, so a value with month 07 maps to the first day of July of that
            ' year. The text must contain a slash and numeric parts that form a valid date,
            ' otherwise the index or the conversion throws.
            Dim InstallmentsDate = (From InstallmentsPayment In InstallmentsPayments
                                 Select InstallmentsPayment.Payment, InstallmentsPayment.InstallmentPayrollMonth, InstallmentMonthFirstDate = New Date(InstallmentsPayment.InstallmentPayrollMonth.Split("/"c)(1), InstallmentsPayment.InstallmentPayrollMonth.Split("/"c)(0), 1)).ToList

            ' Comparing the month's first day with ToDate counts the whole month that contains
            ' ToDate. If ToDate is the 15th of a month, that month's installments are included and
            ' the next month's are not.
            Dim Payments = (From InstallmentDate In InstallmentsDate
                        Where InstallmentDate.InstallmentMonthFirstDate <= ToDate
                        Select InstallmentDate).Distinct.ToList

            ' Adds the PaymentAmount of each kept entry. The result is a running total up to
            ' ToDate, not the amount for a single month.
            Return Payments.Sum(Function(a) a.Payment.PaymentAmount)

        End Function

        ''' <summary>
        ''' Computes the same total as GetLoanPaymentPerforMonthPosted through the same steps:
        ''' grouping codes, loaded loans, flattened payments, parsed installment months, and a sum
        ''' of the entries starting on or before ToDate.
        ''' </summary>
        Public Function GetLoanPaymentPerforMonth(ByVal CompanyGrouping As Guid, ByVal ToDate As Date) As Decimal
            Dim Loans As List(Of Loan)

            Dim ClusterCodes As List(Of String)
            Dim PropertiesCodes As List(Of String)

            Dim AllPayments As List(Of LoanPayment)

            ClusterCodes = GetPR().GetClustersCodesbyCompanyGrouping(CompanyGrouping)
            PropertiesCodes = GetPR().GetPropertiesCodesbyCompanyGrouping(CompanyGrouping)
            Loans = (From Loan1 In DataContext.Set(Of Loan)()
                         Where ClusterCodes.Contains(Loan1.ClusterCode) AndAlso PropertiesCodes.Contains(Loan1.PropertyCode)
                         Select Loan1).ToList

            AllPayments = ((From Installment In Loans
                              Let LoanPayments = Installment.LoanPayments
                              Select LoanPayments).ToList).SelectMany(Function(InstallmentPayments) InstallmentPayments).ToList
            Dim InstallmentsPayments = (From Payment In AllPayments
                                    Let InstallmentPayrollMonth = Payment.LoanInstallment.InstallmentPayrollMonth).ToList
            ' Uses the same month parsing as the posted variant: month before the slash, year
            ' after it, and the day fixed at 1.
            Dim InstallmentsDate = (From InstallmentsPayment In InstallmentsPayments
                                Select InstallmentsPayment.Payment, InstallmentsPayment.InstallmentPayrollMonth, InstallmentMonthFirstDate = New Date(InstallmentsPayment.InstallmentPayrollMonth.Split("/"c)(1), InstallmentsPayment.InstallmentPayrollMonth.Split("/"c)(0), 1)).ToList

            ' Installments whose month starts after ToDate are dropped, while all earlier months
            ' stay, so the sum accumulates across months.
            Dim Payments = (From InstallmentDate In InstallmentsDate
                        Where InstallmentDate.InstallmentMonthFirstDate <= ToDate
                        Select InstallmentDate).Distinct.ToList

            Return Payments.Sum(Function(a) a.Payment.PaymentAmount)

        End Function


    End Class
End Namespace
