Imports Raldano.Bayan.Business.Reports.Views.Custom.Base
Imports Raldano.Bayan.Business.Reports.CustomReport
Imports Raldano.Bayan.Business.Reports.Views.Custom.Payroll.Payslip
Imports Raldano.Bayan.Entities


Namespace Bayan.Business.Reports.CustomReport.DataSource.Payslip
    ''' <summary>
    ''' Builds payslip rows from monthly payroll records, keeping only those in the report filter
    ''' and inside the selected pay-month range, then enriches each row with the bank account, bank
    ''' branch and bank details and derived vacation amounts.
    ''' </summary>
    Public Class Payslip
        Inherits Base.MonthlyPayroll

        ''' <summary>
        ''' Set in GetDataSource from FromPayMonth and used as the inclusive lower bound when each
        ''' record's pay-month FirstDate is compared.
        ''' </summary>
        Private FromPayMonthFirstDate As Date
        Private ToPayMonthFirstDate As Date

        ''' <summary>
        ''' Passes every argument to the MonthlyPayroll base unchanged; the base members used below
        ''' (DataContext, ClusterCode, FilterView and the others) come from there.
        ''' </summary>
        Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities, _
               ByRef CommonVeriablesParameter As CommonVeriables, _
               ByRef LexiconParameter As Lexicon, _
               ByRef FilterCriteiraObjParameter As FilterCriteira, _
               ByVal DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub

        ''' <summary>
        ''' Returns a List of Payslip view rows, so callers receive materialized data rather than a
        ''' deferred query.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' Runs before any lookup, so FromPayMonth, ToPayMonth and ConsideredPayrollMonths are
            ' read only after the ByPayMonth pay-month list has been prepared.
            AddPayMonthsToList(PeriodEnum.ByPayMonth)
            ' The range is checked by calendar first dates, not by comparing pay-month codes. For
            ' example, with From starting 1 March and To starting 1 May, a record whose month
            ' starts 1 April passes, and one starting 1 June is dropped.
            FromPayMonthFirstDate = PR.GetPayrollMonth(ClusterCode, PropertyCode, FromPayMonth).FirstDate
            ToPayMonthFirstDate = PR.GetPayrollMonth(ClusterCode, PropertyCode, ToPayMonth).FirstDate

            Dim MonthlyPayrollsDS = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, _
                                                                       ConsideredPayrollMonths)
            ' Materialized so the joins below run in memory against the other sources.
            Dim MonthlyPayrolls = MonthlyPayrollsDS.ToList()
            Dim PayrollMonthsDS = PR.GetPayrollMonths(ClusterCode, PropertyCode, True)
            ' Transfer rows are fetched against the same FilterView, so they cover the employees
            ' and months the report filter allows.
            Dim MonthlyPayrollBankTransferDS = Helper.GetMonthlyPayRollBankTransfareDS(DataContext, ClusterCode, PropertyCode, _
                                                                                       FilterView)
            Dim MonthlyPayrollBankTransfers = MonthlyPayrollBankTransferDS
            ' Branch rows carry their Bank, which supplies BankName or BankNameAlternate depending
            ' on DisplayAlternateNames.
            Dim BankBranchsDS = HR.GetBankBranchs(ClusterCode, PropertyCode)

            ' The inner joins to FilterView and the payroll months drop any record not in the
            ' filter or without a matching month, and the month supplies FirstDate and the
            ' fallback MonthPayrollDays. In the Where clause the integer from the range test is
            ' combined bitwise with a Boolean (True is -1), so a row is kept only when its month
            ' is in range and the second test holds. For daily (D) or hourly (H) employee types,
            ' GrossSalary plus TotalDeductions must be nonzero: gross 0 and deductions 0 give
            ' False, and False <> 0 excludes the row. For other types, False <> 1 always keeps the
            ' row.
            Dim Payslips = (From MP In MonthlyPayrolls
                                Join F In FilterView On MP.ClusterCode Equals F.ClusterCode And MP.PropertyCode Equals F.PropertyCode And _
                                                        MP.PayMonth Equals F.PayMonth And MP.EmployeeNumber Equals F.EmployeeNumber
                                Join PM In PayrollMonthsDS On MP.ClusterCode Equals PM.ClusterCode And MP.PropertyCode Equals PM.PropertyCode And _
                                                        MP.PayMonth Equals PM.PayMonth
                                Group Join BT In MonthlyPayrollBankTransfers On
                                            ' Left join on all five keys, including the branch, so
                                            ' an employee without a matching transfer still
                                            ' appears with a Nothing BankAccountNumber.
                                            MP.ClusterCode Equals BT.ClusterCode And MP.PropertyCode Equals BT.PropertyCode And _
                                            MP.PayMonth Equals BT.PayMonth And MP.EmployeeNumber Equals BT.EmployeeNumber And _
                                            MP.BankBranchCode Equals BT.BankBranchCode
                                            Into BTgroup = Group
                                From T In BTgroup.DefaultIfEmpty()
                                Group Join BB In BankBranchsDS On
                                            ' Left join on the employee's branch; when there is no
                                            ' match, B is Nothing and all bank and branch names
                                            ' are Nothing.
                                            MP.ClusterCode Equals BB.ClusterCode And MP.PropertyCode Equals BB.PropertyCode And _
                                            MP.BankBranchCode Equals BB.BankBranchCode
                                            Into BBgroup = Group
                                        From B In BBgroup.DefaultIfEmpty()
                                Where If(PM.FirstDate < FromPayMonthFirstDate OrElse PM.FirstDate > ToPayMonthFirstDate, 0, 1) And _
                                  (If((MP.EmployeeTypeCode IsNot Nothing AndAlso (MP.EmployeeType.PaymentDurationCode = "D" Or MP.EmployeeType.PaymentDurationCode = "H")), _
                                        CBool(If(MP.GrossSalary, 0) + If(MP.TotalDeductions, 0)), False) <> _
                                        If((MP.EmployeeTypeCode IsNot Nothing AndAlso (MP.EmployeeType.PaymentDurationCode = "D" Or MP.EmployeeType.PaymentDurationCode = "H")), _
                                        0, 1))
                                Select New Global.Raldano.Bayan.Business.Reports.Views.Custom.Payroll.Payslip.Payslip With
                                                          {
                                                          .ClusterCode = MP.ClusterCode,
                                                          .PropertyCode = MP.PropertyCode,
                                                          .EmployeeNumber = MP.EmployeeNumber,
                                                          .PayMonth = MP.PayMonth,
                                                          .BankAccountNumber = If(T Is Nothing, Nothing, T.BankAccountNumber),
                                                          .BasicSalary = If(MP.BasicSalary, 0),
                                                          .BankBranchName = If(B Is Nothing OrElse B.BankBranchCode Is Nothing, Nothing, B.BankBranchName),
                                                          .BankBranchNameAlternate = If(B Is Nothing OrElse B.BankBranchCode Is Nothing, Nothing, B.BankBranchNameAlternate),
                                                          .BankName = If(B Is Nothing OrElse B.BankCode Is Nothing, Nothing, If(DisplayAlternateNames = False, B.Bank.BankName, B.Bank.BankNameAlternate)),
                                                          .TotalDays = If(MP.TotalDays, 0),
                                                          .ActualBasicSalary = If(MP.ActualBasicSalary, 0),
                                                          .PaidVacationDays = If(MP.PaidVacationDays, 0),
                                                          .UnpaidVacationDays = If(MP.UnpaidVacationDays, 0),
                                                          .PaidVacationDaysAmount = .PaidVacationDays * (MP.BasicSalary / If(MP.MonthPayrollDays, PM.MonthPayrollDays)),
                                                          .UnpaidVacationDaysAmount = .UnpaidVacationDays * (MP.BasicSalary / If(MP.MonthPayrollDays, PM.MonthPayrollDays)),
                                                          .DueDays = If(MP.DueDays, 0),
                                                          .WorkingDays = If(MP.WorkingDays, 0),
                                                          .GrossSalary = If(MP.GrossSalary, 0),
                                                          .NetSalary = If(MP.NetSalary, 0),
                                                          .DueSalary = If(MP.DueSalary, 0),
                                                          .DueVacationDays = If(MP.DueVacationDays, 0),
                                                          .Terminated = If(MP.Terminated, False),
                                                          .DueVacationAmount = .DueVacationDays * (.BasicSalary / If(MP.MonthPayrollDays, PM.MonthPayrollDays))
                                                          }).ToList()
            ' The vacation amounts use a daily rate of BasicSalary divided by the record's
            ' MonthPayrollDays, or the month's value when the record has none. For example, basic
            ' 3000 over 30 days with 2 paid vacation days gives 200.
            Return Payslips
        End Function

    End Class
End Namespace
