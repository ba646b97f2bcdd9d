' Data methods of the Daltedex discrepancy by month report:
' the net salaries and head counts of the considered pay months (FromPayMonth..ToPayMonth) of the
' employees in the report's filter, each month against the month before, and the last month's salary
' distribution over banks and cash. Amounts are in the master currency (net salary times the payroll's
' exchange rate).
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports

Partial Public Class DiscrepancyByMonthReport
    ''' <summary>
    ''' The master currency's number format ("#,##0." and one zero a decimal of the currency).
    ''' </summary>
    Private Function GetMasterCurrencyFormat() As String
        Dim Setup = DataContext.Set(Of PayrollSetup)().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode)
        Dim Currency = If(Setup Is Nothing, Nothing, Helper.GetCurrencyView(DataContext, DisplayAlternateNames).FirstOrDefault(Function(C) C.CurrencyCode = Setup.MasterCurrencyCode))
        Return If(Currency Is Nothing, "#,##0", Currency.CurrencyFormat)
    End Function

    ''' <summary>
    ''' The considered pay months in order, each with its first day.
    ''' </summary>
    Private Function ConsideredMonths() As List(Of String)
        Return ConsideredPayrollMonths.Distinct().OrderBy(Function(M) M.Substring(3, 4) & M.Substring(0, 2)).ToList()
    End Function

    Private Shared Function FirstDayOf(Month As String) As Date
        Return New Date(CInt(Month.Substring(3, 4)), CInt(Month.Substring(0, 2)), 1)
    End Function

    ''' <summary>
    ''' One row per considered pay month and employee type: the type's net salaries and head count in the
    ''' month (CurrentSalaries, CurrentCount) and in the month before (Salary, PropertyCount; zero for the
    ''' first month).
    ''' </summary>
    Private Function GetDiscrencyDetailsDS() As List(Of DiscrepancyByMonthView)
        Dim Months = ConsideredMonths()
        Dim Payrolls = MonthlyPayRollInThreeLevelAdminUnits
        Dim Types = DataContext.Set(Of EmployeeType)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode).ToList()
        Dim Format = GetMasterCurrencyFormat()
        Dim Rows As New List(Of DiscrepancyByMonthView)
        For Index = 0 To Months.Count - 1
            Dim Month = Months(Index)
            Dim Previous = If(Index > 0, Months(Index - 1), Nothing)
            For Each TypeCode In Payrolls.Where(Function(MP) MP.PayMonth = Month OrElse MP.PayMonth = Previous).Select(Function(MP) MP.EmployeeTypeCode).Distinct().OrderBy(Function(T) T)
                Dim Code = TypeCode
                Dim Current = Payrolls.Where(Function(MP) MP.PayMonth = Month AndAlso MP.EmployeeTypeCode = Code).ToList()
                Dim Before = Payrolls.Where(Function(MP) Previous IsNot Nothing AndAlso MP.PayMonth = Previous AndAlso MP.EmployeeTypeCode = Code).ToList()
                Dim Type = Types.FirstOrDefault(Function(T) T.EmployeeTypeCode = Code)
                Rows.Add(New DiscrepancyByMonthView With {
                    .ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = Month, .FirstDate = FirstDayOf(Month),
                    .TypeCode = Code, .TypeName = If(Type Is Nothing, Code, If(DisplayAlternateNames, Type.EmployeeTypeNameAlternate, Type.EmployeeTypeName)),
                    .CurrencyFormat = Format,
                    .CurrentSalaries = Current.Sum(Function(MP) MP.NetSalary * CDec(MP.ExchangeRate)), .CurrentCount = Current.Count,
                    .Salary = Before.Sum(Function(MP) MP.NetSalary * CDec(MP.ExchangeRate)), .PropertyCount = Before.Count})
            Next
        Next
        Return Rows
    End Function

    ''' <summary>
    ''' One row per considered pay month: the month's net salaries and head count of all types
    ''' (CurrentSalaries, CurrentCount) and those of the month before (Salary, PropertyCount).
    ''' </summary>
    Private Function GetDiscrepancyByMonthDS() As List(Of DiscrepancyByMonthView)
        Return (From D In GetDiscrencyDetailsDS()
                Group By D.PayMonth, D.FirstDate, D.CurrencyFormat Into Types = Group
                Order By FirstDate
                Select New DiscrepancyByMonthView With {
                    .ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .FirstDate = FirstDate, .CurrencyFormat = CurrencyFormat,
                    .CurrentSalaries = Types.Sum(Function(T) T.CurrentSalaries), .CurrentCount = Types.Sum(Function(T) T.CurrentCount),
                    .Salary = Types.Sum(Function(T) T.Salary), .PropertyCount = Types.Sum(Function(T) T.PropertyCount)}).ToList()
    End Function

    ''' <summary>
    ''' How the last considered pay month's net salaries are paid: one row per bank with the amounts
    ''' transferred to its branches, and one row (no bank) with the net salaries paid in cash, those of
    ''' the employees without a transfer.
    ''' </summary>
    Private Function GetSalaryDistributionDS() As List(Of SalaryDistrbutionView)
        Dim Month = ConsideredMonths().LastOrDefault()
        Dim Payrolls = MonthlyPayRollInThreeLevelAdminUnits.Where(Function(MP) MP.PayMonth = Month).ToList()
        Dim Transfers = DataContext.Set(Of MonthlyPayrollBankTransfer)().Include("BankBranch.Bank").
                        Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode AndAlso T.PayMonth = Month).ToList().
                        Where(Function(T) Payrolls.Any(Function(MP) MP.EmployeeNumber = T.EmployeeNumber)).ToList()
        Dim Format = GetMasterCurrencyFormat()
        Dim Rows = (From T In Transfers
                    Let Rate = CDec(Payrolls.First(Function(MP) MP.EmployeeNumber = T.EmployeeNumber).ExchangeRate)
                    Group By BankCode = If(T.BankBranch Is Nothing, Nothing, T.BankBranch.BankCode),
                             BankName = If(T.BankBranch Is Nothing OrElse T.BankBranch.Bank Is Nothing, Nothing, If(DisplayAlternateNames, T.BankBranch.Bank.BankNameAlternate, T.BankBranch.Bank.BankName))
                    Into Amount = Sum(If(T.TransferAmount, 0D) * Rate)
                    Order By BankCode
                    Select New SalaryDistrbutionView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .BankCode = BankCode, .BankName = BankName,
                                                           .MasterCurrencyFormat = Format, .Amount = Amount}).ToList()
        Dim Cash = Payrolls.Where(Function(MP) Not Transfers.Any(Function(T) T.EmployeeNumber = MP.EmployeeNumber)).Sum(Function(MP) MP.NetSalary * CDec(MP.ExchangeRate))
        Rows.Add(New SalaryDistrbutionView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .MasterCurrencyFormat = Format, .Cash = Cash})
        Return Rows
    End Function
End Class

End Namespace
