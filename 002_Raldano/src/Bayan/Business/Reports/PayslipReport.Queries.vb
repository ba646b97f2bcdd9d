' Builds the three row sets behind a payslip report: one payslip row per monthly payroll record,
' with bank transfer and branch details, then paid vacation rows, then cash allowance rows. Each
' function takes the same Entity Framework context and runs independently. Every row it returns
' carries ClusterCode, PropertyCode, EmployeeNumber and PayMonth, so rows from the three sets can
' be matched to one another. The payslip and vacation queries keep only payroll months whose first
' date falls within the inherited BeginDate..EndDate and pick display names by
' DisplayAlternateNames, while the allowance query applies neither.
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn
Imports Payslip = Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.Payslip

Namespace Bayan.Business.Reports
    Partial Public Class PayslipReport
        Inherits MonthlyPayrollBase

        ''' <summary>
        ''' Returns one payslip per payroll record, left-joined to its bank transfer on the four key
        ''' fields and then to that transfer's branch, so a record with no transfer or no branch
        ''' still appears with blank bank fields. Besides the date range, the filter compares two If
        ''' expressions. For a record whose type is missing or is not paid per day ("D") or per hour
        ''' ("H"), it gets False &lt;&gt; True, so the record is kept. For a daily or hourly record
        ''' it gets CBool(gross + deductions) &lt;&gt; False, so a daily worker with gross 0 and
        ''' deductions 0 gives False &lt;&gt; False and is dropped.
        ''' </summary>
        Private Function GetPayslip(context As EntityFramework.BayanEntities) As IEnumerable(Of Payslip.Payslip)
            ' AsEnumerable makes the rest of the query run in memory over every loaded payroll
            ' row, so joins and navigation properties such as PayrollMonth and EmployeeType are
            ' evaluated per object rather than translated to SQL. The If guards in the joins and
            ' the Select are needed because DefaultIfEmpty yields Nothing for unmatched rows. The
            ' amount members read earlier members of the same initializer (.PaidVacationDays,
            ' .BasicSalary), so those must stay assigned first. Each amount is days × basic salary
            ' ÷ payroll days, using the record's MonthPayrollDays or else its month's: 2 paid days
            ' at 3000 over 30 days gives 200.
            Return From MonthlyPayroll In context.Set(Of Entities.MonthlyPayroll)().AsEnumerable()
                   Group Join BankTransfer In context.Set(Of Entities.MonthlyPayrollBankTransfer)() On MonthlyPayroll.ClusterCode Equals BankTransfer.ClusterCode And MonthlyPayroll.PropertyCode Equals BankTransfer.PropertyCode And MonthlyPayroll.EmployeeNumber Equals BankTransfer.EmployeeNumber And MonthlyPayroll.PayMonth Equals BankTransfer.PayMonth
                   Into BTgroup = Group
                   From BankTransfer In BTgroup.DefaultIfEmpty()
                   Group Join BankBranch In context.Set(Of Entities.BankBranch)() On If(BankTransfer Is Nothing, Nothing, BankTransfer.BankBranch) Equals BankBranch
                   Into BBgroup = Group
                   From BankBranch In BBgroup.DefaultIfEmpty()
                   Where (MonthlyPayroll.PayrollMonth.FirstDate >= BeginDate AndAlso
                          MonthlyPayroll.PayrollMonth.FirstDate <= EndDate) And
                         (If(MonthlyPayroll.EmployeeTypeCode Is Nothing OrElse Not (MonthlyPayroll.EmployeeType.PaymentDurationCode = "D" Or MonthlyPayroll.EmployeeType.PaymentDurationCode = "H"),
                             False,
                             CBool(If(MonthlyPayroll.GrossSalary, 0) + If(MonthlyPayroll.TotalDeductions, 0))) <>
                          If(MonthlyPayroll.EmployeeTypeCode Is Nothing OrElse Not (MonthlyPayroll.EmployeeType.PaymentDurationCode = "D" Or MonthlyPayroll.EmployeeType.PaymentDurationCode = "H"),
                             True,
                             False))
                   Select New Payslip.Payslip With {
                                             .ClusterCode = MonthlyPayroll.ClusterCode,
                                             .PropertyCode = MonthlyPayroll.PropertyCode,
                                             .EmployeeNumber = MonthlyPayroll.EmployeeNumber,
                                             .PayMonth = MonthlyPayroll.PayMonth,
                                             .BankAccountNumber = If(BankTransfer Is Nothing, Nothing, BankTransfer.BankAccountNumber),
                                             .BasicSalary = If(MonthlyPayroll.BasicSalary, 0),
                                             .BankBranchName = If(BankBranch Is Nothing OrElse BankBranch.BankBranchCode Is Nothing, Nothing, BankBranch.BankBranchName),
                                             .BankBranchNameAlternate = If(BankBranch Is Nothing OrElse BankBranch.BankBranchCode Is Nothing, Nothing, BankBranch.BankBranchNameAlternate),
                                             .BankName = If(BankBranch Is Nothing OrElse BankBranch.BankCode Is Nothing, Nothing, If(Not DisplayAlternateNames, BankBranch.Bank.BankName, BankBranch.Bank.BankNameAlternate)),
                                             .TotalDays = If(MonthlyPayroll.TotalDays, 0),
                                             .ActualBasicSalary = If(MonthlyPayroll.ActualBasicSalary, 0),
                                             .PaidVacationDays = If(MonthlyPayroll.PaidVacationDays, 0),
                                             .UnpaidVacationDays = If(MonthlyPayroll.UnpaidVacationDays, 0),
                                             .PaidVacationDaysAmount = (.PaidVacationDays * (MonthlyPayroll.BasicSalary / If(MonthlyPayroll.MonthPayrollDays, MonthlyPayroll.PayrollMonth.MonthPayrollDays))),
                                             .UnpaidVacationDaysAmount = (.UnpaidVacationDays * (MonthlyPayroll.BasicSalary / If(MonthlyPayroll.MonthPayrollDays, MonthlyPayroll.PayrollMonth.MonthPayrollDays))),
                                             .DueDays = If(MonthlyPayroll.DueDays, 0),
                                             .WorkingDays = If(MonthlyPayroll.WorkingDays, 0),
                                             .GrossSalary = If(MonthlyPayroll.GrossSalary, 0),
                                             .NetSalary = If(MonthlyPayroll.NetSalary, 0),
                                             .DueSalary = If(MonthlyPayroll.DueSalary, 0),
                                             .DueVacationDays = If(MonthlyPayroll.DueVacationDays, 0),
                                             .Terminated = If(MonthlyPayroll.Terminated, False),
                                             .DueVacationAmount = (.DueVacationDays * (.BasicSalary / If(MonthlyPayroll.MonthPayrollDays, MonthlyPayroll.PayrollMonth.MonthPayrollDays)))
                                            }

        End Function

        ''' <summary>
        ''' Works in two stages. The first joins vacation view rows to payroll on the key fields and
        ''' projects back into EmployeeVacationView, adding payroll-month dates, the employee's
        ''' StartDate, salary and payroll days. VacationTypeName there already holds the name chosen
        ''' by DisplayAlternateNames. The second stage filters that in-memory result and copies out
        ''' only the payslip fields.
        ''' </summary>
        Private Function GetPaidVacation(context As EntityFramework.BayanEntities) As IEnumerable(Of Payslip.PaidVacation)
            ' Vacation rows are matched to payroll on cluster code, property code, employee number
            ' and pay month. Only adjustment flags "N" and "L" are taken, and only for
            ' payroll months starting within BeginDate..EndDate.
            Dim EmployeeVacations = From EmployeeVacation In context.Set(Of EmployeeVacationView)().AsEnumerable()
                                    Join MonthlyPayroll In context.Set(Of Entities.MonthlyPayroll)() On EmployeeVacation.ClusterCode Equals MonthlyPayroll.ClusterCode And EmployeeVacation.PropertyCode Equals MonthlyPayroll.PropertyCode And EmployeeVacation.EmployeeNumber Equals MonthlyPayroll.EmployeeNumber And EmployeeVacation.PayMonth Equals MonthlyPayroll.PayMonth
                                    Where MonthlyPayroll.PayrollMonth.FirstDate >= Me.BeginDate And MonthlyPayroll.PayrollMonth.FirstDate <= Me.EndDate And (EmployeeVacation.AdjustmentFlag = "N" Or EmployeeVacation.AdjustmentFlag = "L")
                                    Select New EmployeeVacationView With {.ClusterCode = EmployeeVacation.ClusterCode,
                                                                               .PropertyCode = EmployeeVacation.PropertyCode,
                                                                               .PayMonth = MonthlyPayroll.PayMonth,
                                                                               .EmployeeNumber = MonthlyPayroll.EmployeeNumber,
                                                                               .VacationTypeCode = EmployeeVacation.VacationTypeCode,
                                                                               .VacationDays = EmployeeVacation.VacationDays,
                                                                               .VacationTypeName = If(Not Me.DisplayAlternateNames, EmployeeVacation.VacationTypeName, EmployeeVacation.VacationTypeNameAlternate),
                                                                               .PayMonthFirstDate = MonthlyPayroll.PayrollMonth.FirstDate,
                                                                               .PayMonthLastDate = MonthlyPayroll.PayrollMonth.LastDate,
                                                                               .PayMonthEndDate = MonthlyPayroll.PayrollMonth.EndDate,
                                                                               .PayMonthStartDate = MonthlyPayroll.PayrollMonth.StartDate,
                                                                               .StartDate = MonthlyPayroll.Employee.StartDate,
                                                                               .Terminated = If(MonthlyPayroll.Terminated, False),
                                                                               .BasicSalary = If(MonthlyPayroll.BasicSalary, 0),
                                                                               .MonthPayrollDays = If(MonthlyPayroll.MonthPayrollDays, MonthlyPayroll.PayrollMonth.MonthPayrollDays)}

            ' A row with no vacation type code is dropped. Other rows are kept only when the
            ' employee's start date equals the payroll month's end date. New Boolean?(False) gives
            ' both branches of If the same nullable type. Of the extra fields added in the first
            ' stage, only StartDate and PayMonthEndDate are used here.
            Return From EmployeeVacation In EmployeeVacations
                   Where If(EmployeeVacation.VacationTypeCode Is Nothing, New Boolean?(False), EmployeeVacation.StartDate = EmployeeVacation.PayMonthEndDate)
                   Select New Payslip.PaidVacation With {.ClusterCode = EmployeeVacation.ClusterCode,
                                                         .PropertyCode = EmployeeVacation.PropertyCode,
                                                         .EmployeeNumber = EmployeeVacation.EmployeeNumber,
                                                         .VacationDays = EmployeeVacation.VacationDays,
                                                         .PayMonth = EmployeeVacation.PayMonth,
                                                         .VacationTypeCode = EmployeeVacation.VacationTypeCode,
                                                         .VacationTypeName = EmployeeVacation.VacationTypeName,
                                                         .VacationTypeNameAlternate = EmployeeVacation.VacationTypeNameAlternate}
        End Function

        ''' <summary>
        ''' Returns every payroll allowance row not marked in kind, across all pay months, because
        ''' no BeginDate..EndDate filter is applied here.
        ''' </summary>
        Private Function GetAllowancePayroll(context As EntityFramework.BayanEntities) As IEnumerable(Of Payslip.Allowance)
            ' With no AsEnumerable, the Where and Select stay on the Entity Framework query, so
            ' the filter and projection are translated for the database and run only when the
            ' result is enumerated.
            Return context.Set(Of MonthlyPayrollAllowance)() _
                                 .Where(Function(MonthlyAllowance) MonthlyAllowance.InKind = False) _
                                 .Select(Function(MonthlyAllowance) New Payslip.Allowance With {
                                             .ClusterCode = MonthlyAllowance.ClusterCode,
                                             .PropertyCode = MonthlyAllowance.PropertyCode,
                                             .EmployeeNumber = MonthlyAllowance.EmployeeNumber,
                                             .AllowanceCode = MonthlyAllowance.AllowanceCode,
                                             .AllowanceName = MonthlyAllowance.AllowanceName,
                                             .AllowanceNameAlternate = MonthlyAllowance.AllowanceNameAlternate,
                                             .PayMonth = MonthlyAllowance.PayMonth,
                                             .TotalAmount = MonthlyAllowance.TotalAmount,
                                             .AllowanceAmount = MonthlyAllowance.AllowanceAmount,
                                             .AllowanceDays = MonthlyAllowance.AllowanceDays,
                                             .CalculatedAllowanceDays = MonthlyAllowance.CalculatedAllowanceDays,
                                             .CalculatedAmount = MonthlyAllowance.CalculatedAmount,
                                             .OriginalAmount = MonthlyAllowance.OriginalAmount
                                         })

        End Function

    End Class

End Namespace
