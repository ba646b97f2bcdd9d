' Data methods of the Daltedex monthly payroll reconciliation report:
' the pay month's payroll against the month before (head count, basic salary and allowances of
' the employees in the report's filter, in the master currency), and the pay month's net salaries payable
' by bank branch and in cash.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports

Partial Public Class MonthlyPayrollReconciliationReport
    ''' <summary>
    ''' The payroll rows of the given month of the employees in the filter (selected employees of a type
    ''' the user may view, in the report's units), with their amount converted to the master currency.
    ''' </summary>
    Private Function PayrollsOf(Month As String, Rates As List(Of ExchangeRateView)) As List(Of Tuple(Of MonthlyPayroll, EmployeeView, Decimal))
        If Month Is Nothing Then Return New List(Of Tuple(Of MonthlyPayroll, EmployeeView, Decimal))
        Dim Selected = GetEmployeesFilter(True).Select(Function(E) E.EmployeeNumber).ToList()
        Dim Types = GetEmployeeTypesFilter().Select(Function(T) T.EmployeeTypeCode).ToList()
        Return (From MP In DataContext.Set(Of MonthlyPayroll)().Where(Function(P) P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode AndAlso P.PayMonth = Month).ToList()
                Where Selected.Contains(MP.EmployeeNumber) AndAlso Types.Contains(MP.EmployeeTypeCode)
                Let E = EmployeesInThreeLevelAdminUnits.FirstOrDefault(Function(X) X.EmployeeNumber = MP.EmployeeNumber)
                Where E IsNot Nothing
                Let Rate = Rates.FirstOrDefault(Function(R) R.PayMonth = Month AndAlso R.CurrencyCode = MP.CurrencyCode)
                Let Factor = If(Rate Is Nothing, 0D, CDec(Rate.ExchangeRate))
                Order By MP.EmployeeNumber
                Select Tuple.Create(MP, E, Factor)).ToList()
    End Function

    ''' <summary>
    ''' The reconciliation rows: for each employee and group three rows (head count, basic salary,
    ''' allowances; DetailCode the DetailEnum value). The month before's calculated payrolls are
    ''' TotalLastMonth, the pay month's TotalCurrentMonth; uncalculated ones are NotCalculatedLastMonth /
    ''' NotCalculatedInTheMonth. Employees paid in the pay month only are NewEmployeesInTheMonth, those
    ''' paid in the month before only TerminatedEmployeesInTheMonth (with the month before's amounts), and
    ''' employees paid in both whose basic salary or allowances changed are ChangesDuringThisMonth with the
    ''' difference, so that last month + new - leavers + changes = current month.
    ''' </summary>
    Private Function GetMonthlyPayrollReconciliationDS() As List(Of MonthlyPayrollReconciliationView)
        Dim Months = Helper.GetPayRollMonthDS(DataContext, ClusterCode, PropertyCode).Select(Function(M) M.PayMonth).ToList()
        Dim Index = Months.IndexOf(PayMonth)
        Dim PreviousMonth = If(Index > 0, Months(Index - 1), Nothing)
        ' The filtered employees are those paid in the considered months: both, so leavers are kept.
        ConsideredPayrollMonths.Clear() : ConsideredPayrollMonths.AddRange({PayMonth}.Concat(If(PreviousMonth Is Nothing, {}, {PreviousMonth})))
        Dim Rates = Helper.GetConvertedExchangeRates(PR, DataContext, ClusterCode, PropertyCode, MasterCurrency.CurrencyCode,
                                                     New List(Of String) From {PayMonth}.Concat(If(PreviousMonth Is Nothing, {}, {PreviousMonth})).ToList())
        Dim Current = PayrollsOf(PayMonth, Rates)
        Dim Previous = PayrollsOf(PreviousMonth, Rates)
        Dim Rows As New List(Of MonthlyPayrollReconciliationView)
        Dim Add = Sub(Source As Tuple(Of MonthlyPayroll, EmployeeView, Decimal), Group As GroupEnum, Count As Integer, BasicSalary As Decimal, Allowances As Decimal)
                      For Each Detail In {Tuple.Create(DetailEnum.HeadCount, CDec(Count)), Tuple.Create(DetailEnum.BasicSalary, BasicSalary), Tuple.Create(DetailEnum.Allowance, Allowances)}
                          Dim Row = RowFrom(Of MonthlyPayrollReconciliationView)(Source.Item2)
                          Row.PayMonth = Source.Item1.PayMonth : Row.CurrencyCode = Source.Item1.CurrencyCode
                          Row.GroupCode = CInt(Group).ToString() : Row.GroupName = Lexicon.GetLexiconText(Group.ToString())
                          Row.DetailCode = CInt(Detail.Item1).ToString() : Row.DetailName = Lexicon.GetLexiconText(Detail.Item1.ToString())
                          Row.Amount = Detail.Item2
                          Rows.Add(Row)
                      Next
                  End Sub
        Dim Basic = Function(P As Tuple(Of MonthlyPayroll, EmployeeView, Decimal)) If(P.Item1.BasicSalary, 0D) * P.Item3
        Dim AllowancesOf = Function(P As Tuple(Of MonthlyPayroll, EmployeeView, Decimal)) If(P.Item1.TotalAllowances, 0D) * P.Item3
        For Each P In Previous
            Add(P, If(P.Item1.Calculated.GetValueOrDefault(), GroupEnum.TotalLastMonth, GroupEnum.NotCalculatedLastMonth), 1, Basic(P), AllowancesOf(P))
        Next
        For Each P In Current
            Add(P, If(P.Item1.Calculated.GetValueOrDefault(), GroupEnum.TotalCurrentMonth, GroupEnum.NotCalculatedInTheMonth), 1, Basic(P), AllowancesOf(P))
        Next
        For Each P In Current
            Dim Number = P.Item1.EmployeeNumber
            Dim Before = Previous.FirstOrDefault(Function(X) X.Item1.EmployeeNumber = Number)
            If Before Is Nothing Then
                Add(P, GroupEnum.NewEmployeesInTheMonth, 1, Basic(P), AllowancesOf(P))
            ElseIf Basic(P) <> Basic(Before) OrElse AllowancesOf(P) <> AllowancesOf(Before) Then
                Add(P, GroupEnum.ChangesDuringThisMonth, 1, Basic(P) - Basic(Before), AllowancesOf(P) - AllowancesOf(Before))
            End If
        Next
        For Each P In Previous.Where(Function(X) Not Current.Any(Function(C) C.Item1.EmployeeNumber = X.Item1.EmployeeNumber))
            Add(P, GroupEnum.TerminatedEmployeesInTheMonth, 1, Basic(P), AllowancesOf(P))
        Next
        Return Rows
    End Function

    ''' <summary>
    ''' The pay month's calculated net salaries payable, in the master currency: one row per bank branch
    ''' with the amounts transferred to it, and one cash row (IsCash) with the net salaries of the
    ''' employees without a transfer.
    ''' </summary>
    Private Function GetNetSalaryPayable() As List(Of SalaryPayableView)
        Dim Rates = ConvertedExchangeRateList
        Dim Payrolls = PayrollsOf(PayMonth, Rates).Where(Function(P) P.Item1.Calculated.GetValueOrDefault()).ToList()
        Dim Month = PayMonth
        Dim Transfers = DataContext.Set(Of MonthlyPayrollBankTransfer)().Include("BankBranch.Bank").
                        Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode AndAlso T.PayMonth = Month).ToList().
                        Where(Function(T) Payrolls.Any(Function(P) P.Item1.EmployeeNumber = T.EmployeeNumber)).ToList()
        Dim Format = MasterCurrency.CurrencyFormat
        Dim Rows = (From T In Transfers
                    Let Factor = Payrolls.First(Function(P) P.Item1.EmployeeNumber = T.EmployeeNumber).Item3
                    Group By T.BankBranchCode,
                             BankBranchName = If(T.BankBranch Is Nothing, Nothing, If(DisplayAlternateNames, T.BankBranch.BankBranchNameAlternate, T.BankBranch.BankBranchName)),
                             BankCode = If(T.BankBranch Is Nothing, Nothing, T.BankBranch.BankCode),
                             BankName = If(T.BankBranch Is Nothing OrElse T.BankBranch.Bank Is Nothing, Nothing, If(DisplayAlternateNames, T.BankBranch.Bank.BankNameAlternate, T.BankBranch.Bank.BankName))
                    Into Amount = Sum(If(T.TransferAmount, 0D) * Factor)
                    Order By BankCode, BankBranchCode
                    Select New SalaryPayableView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .BankCode = BankCode, .BankName = BankName,
                                                       .BankBranchCode = BankBranchCode, .BankBranchName = BankBranchName, .MasterCurrencyFormat = Format, .Amount = Amount}).ToList()
        Dim Cash = Payrolls.Where(Function(P) Not Transfers.Any(Function(T) T.EmployeeNumber = P.Item1.EmployeeNumber)).Sum(Function(P) If(P.Item1.NetSalary, 0D) * P.Item3)
        Rows.Add(New SalaryPayableView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .MasterCurrencyFormat = Format, .IsCash = True, .Cash = Cash, .Amount = Cash})
        Return Rows
    End Function
End Class

End Namespace
