' Data methods of the Daltedex cash list and employer share reports:
' each reads the pay month's payroll rows (MonthlyPayRollInThreeLevelAdminUnits) of the
' employees in the filter and their deduction and social security share lines.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports System.Data.Entity

Namespace Daltedex.Business.Reports

Partial Public MustInherit Class DaltedexReportBase
    ''' <summary>
    ''' A pay month row of T for the payroll row MP, with its currency's name and format.
    ''' </summary>
    Protected Function PayrollRow(Of T As {New, PayrollReportView})(MP As MonthlyPayrollEmployeeView, RecordTypeCode As Integer, DetailCode As String, DetailName As String, Amount As Decimal) As T
        Dim Row = RowFrom(Of T)(MP)
        Row.RecordTypeCode = RecordTypeCode : Row.DetailCode = DetailCode : Row.DetailName = DetailName : Row.Amount = Amount
        Dim Currency = Helper.GetCurrencyView(DataContext, DisplayAlternateNames).FirstOrDefault(Function(C) C.CurrencyCode = MP.CurrencyCode)
        If Currency IsNot Nothing Then Row.CurrencyName = Currency.CurrencyName : Row.CurrencyFormat = Currency.CurrencyFormat
        Return Row
    End Function
End Class

Partial Public Class CashPayrollListReport
    ''' <summary>
    ''' The employees paid in cash in the pay month: payroll rows with no bank branch or the payroll
    ''' setup's cash bank branch, Amount the net salary (zero net salaries left out with HideZeroRecords).
    ''' </summary>
    Private Function GetCashPayrollListDS() As List(Of PayrollReportView)
        CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim Setup = DataContext.Set(Of PayrollSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        Dim CashBranch = If(Setup Is Nothing, Nothing, Setup.CashBankBranchCode)
        Dim HideZero = Helper.getHideZeroRecords(FilterCriteiraObj)
        Return (From MP In MonthlyPayRollInThreeLevelAdminUnits
                Where (String.IsNullOrEmpty(MP.BankBranchCode) OrElse MP.BankBranchCode = CashBranch) AndAlso Not (HideZero AndAlso MP.NetSalary = 0D)
                Order By MP.EmployeeNumber
                Select PayrollRow(Of PayrollReportView)(MP, 1, "NetSalary", Lexicon.GetLexiconText("NetSalary"), MP.NetSalary)).ToList()
    End Function
End Class

Partial Public Class DeductionEmployerShareReport
    ''' <summary>
    ''' The employer's share of each deduction of the pay month, one row per employee and deduction
    ''' with an employer share.
    ''' </summary>
    Private Function GetDeductionEmployerShareDS() As List(Of MonthlyDeductionSharesView)
        CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim Deductions = FunctionsModule.GetMonthlyPayrollDeductions(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, GetFilterView(True)).Include("Deduction").ToList()
        Return (From MP In MonthlyPayRollInThreeLevelAdminUnits
                Join D In Deductions On D.EmployeeNumber Equals MP.EmployeeNumber And D.PayMonth Equals MP.PayMonth
                Where If(D.EmployerShareAmount, 0D) <> 0D
                Order By MP.EmployeeNumber, D.DeductionCode
                Select PayrollRow(Of MonthlyDeductionSharesView)(MP, 2, D.DeductionCode,
                                                                If(D.Deduction Is Nothing, D.DeductionCode, If(DisplayAlternateNames, D.Deduction.DeductionNameAlternate, D.Deduction.DeductionName)),
                                                                D.EmployerShareAmount.Value)).ToList()
    End Function
End Class

Partial Public Class MonthlyEmployerSharesReport
    ''' <summary>
    ''' The employer's shares of the pay month per employee: the social security share of each share
    ''' type (record type 1) and the employer's share of each deduction (record type 2).
    ''' </summary>
    Private Function GetMonthlyEmployerShareDS() As List(Of MonthlyEmployerSharesView)
        CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim Month = PayMonth
        Dim SSShares = DataContext.Set(Of MonthlyPayrollSSShareDetail)().Include("SSShareType").
            Where(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode AndAlso S.PayMonth = Month).ToList()
        Dim Deductions = FunctionsModule.GetMonthlyPayrollDeductions(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, GetFilterView(True)).Include("Deduction").ToList()
        Dim Rows As New List(Of MonthlyEmployerSharesView)
        For Each MP In MonthlyPayRollInThreeLevelAdminUnits.OrderBy(Function(X) X.EmployeeNumber)
            Dim Payroll = MP
            For Each S In SSShares.Where(Function(X) X.EmployeeNumber = Payroll.EmployeeNumber AndAlso If(X.EmployerShareAmount, 0D) <> 0D).OrderBy(Function(X) X.ShareTypeCode)
                Rows.Add(PayrollRow(Of MonthlyEmployerSharesView)(MP, 1, S.ShareTypeCode.ToString(),
                         If(S.SSShareType Is Nothing, S.ShareTypeCode.ToString(), If(DisplayAlternateNames, S.SSShareType.ShareTypeNameAlternate, S.SSShareType.ShareTypeName)), S.EmployerShareAmount.Value))
            Next
            For Each D In Deductions.Where(Function(X) X.EmployeeNumber = Payroll.EmployeeNumber AndAlso If(X.EmployerShareAmount, 0D) <> 0D).OrderBy(Function(X) X.DeductionCode)
                Rows.Add(PayrollRow(Of MonthlyEmployerSharesView)(MP, 2, D.DeductionCode,
                         If(D.Deduction Is Nothing, D.DeductionCode, If(DisplayAlternateNames, D.Deduction.DeductionNameAlternate, D.Deduction.DeductionName)), D.EmployerShareAmount.Value))
            Next
        Next
        Return Rows
    End Function
End Class

End Namespace

Namespace Daltedex.Business.Reports

Partial Public Class MonthlyPayRollManagementReport
    ''' <summary>
    ''' The pay month's payment totals of the employees in the filter: all net salaries, those paid
    ''' through a bank, in cash (no bank branch or the payroll setup's cash branch) and by check (its
    ''' check branch), the advances paid in the month, and the net salaries suspended (unclaimed). The
    ''' totals agree with the detail rows: calculated payrolls only, in the master currency (the
    ''' payroll's rate over the master currency's rate of the month).
    ''' </summary>
    Private Function GetSummeryTotalDS() As List(Of SummeryTotalsView)
        CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim Month = PayMonth
        Dim Setup = DataContext.Set(Of PayrollSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        Dim CashBranch = If(Setup Is Nothing, Nothing, Setup.CashBankBranchCode)
        Dim CheckBranch = If(Setup Is Nothing, Nothing, Setup.CheckBankBranchCode)
        Dim Payrolls = MonthlyPayRollInThreeLevelAdminUnits.Where(Function(MP) MP.PayMonth = Month AndAlso If(MP.Calculated, False) AndAlso Setup IsNot Nothing).ToList()
        Dim MasterCode = If(Setup Is Nothing, Nothing, Setup.MasterCurrencyCode)
        Dim Master = Helper.GetExchangeRates(DataContext, PR, ConsideredPayrollMonths, ClusterCode, PropertyCode).FirstOrDefault(Function(ER) ER.PayMonth = Month AndAlso ER.CurrencyCode = MasterCode)
        Dim Rate = Payrolls.ToDictionary(Function(MP) MP.EmployeeNumber, Function(MP) CDec(MP.ExchangeRate / If(Master Is Nothing, 1.0, Master.MExchangeRate)))
        Dim Net = Function(MP As MonthlyPayrollEmployeeView) MP.NetSalary * Rate(MP.EmployeeNumber)
        Dim Suspended = DataContext.Set(Of MonthlyPayroll)().Where(Function(MP) MP.ClusterCode = ClusterCode AndAlso MP.PropertyCode = PropertyCode AndAlso MP.PayMonth = Month AndAlso MP.SuspendSalary = True).
            Select(Function(MP) MP.EmployeeNumber).ToList()
        Dim Advances = DataContext.Set(Of MonthlyPayrollAdvance)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.PayMonth = Month).ToList().
            Where(Function(A) Rate.ContainsKey(A.EmployeeNumber)).Sum(Function(A) If(A.AdvanceAmount, 0D) * Rate(A.EmployeeNumber))
        Dim IsCash = Function(MP As MonthlyPayrollEmployeeView) String.IsNullOrEmpty(MP.BankBranchCode) OrElse MP.BankBranchCode = CashBranch
        Dim IsCheck = Function(MP As MonthlyPayrollEmployeeView) Not IsCash(MP) AndAlso MP.BankBranchCode = CheckBranch
        Return New List(Of SummeryTotalsView) From {New SummeryTotalsView With {
            .TotalPayments = CDbl(Payrolls.Sum(Net)),
            .TotalCashPayments = CDbl(Payrolls.Where(IsCash).Sum(Net)),
            .TotalCheckPayments = CDbl(Payrolls.Where(IsCheck).Sum(Net)),
            .TotalBankPayments = CDbl(Payrolls.Where(Function(MP) Not IsCash(MP) AndAlso Not IsCheck(MP)).Sum(Net)),
            .TotalAdvancePayments = CDbl(Advances),
            .UnclaimedWages = CDbl(Payrolls.Where(Function(MP) Suspended.Contains(MP.EmployeeNumber)).Sum(Net))}}
    End Function
End Class

End Namespace
