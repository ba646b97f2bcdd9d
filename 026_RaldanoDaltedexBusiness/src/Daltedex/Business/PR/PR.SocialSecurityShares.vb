Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.PR

Namespace Daltedex.Business.PR

    ''' <summary>
    ''' The employee's and employer's social security shares, which the payroll's social security
    ''' recalculation (RecalculateEmployeeSocialSecurityShares) calls, following the Bayan line's
    ''' members of the same names (003 Bayan PR.SocialSecurityShares, PR.SocialSecurityShareAmounts, PR.EmployeeProfileDetails and the Bayan business project's
    ''' PR.PayrollHelpers.vb) in Daltedex's types; the share rules are read from the property's
    ''' SSShareRule rows.
    ''' </summary>
    Partial Public Class PR

        ''' <summary>
        ''' The shares of the given salary in the current payroll month, returned through the two
        ''' ByRef arguments only.
        ''' </summary>
        Public Sub GetEmployeeCalculatedSocialSecurityShares(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SocialSecuritySalary As Decimal, ByVal SocialSecurityMember As Boolean, ByRef EmployeeShare As Decimal, ByRef EmployerShare As Decimal) Implements IPR.GetEmployeeCalculatedSocialSecurityShares
            Dim Employee As Employee = GetHR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            Dim SocialSecuritySetup As SocialSecuritySetup = GetST.GetSocialSecuritySetup(ClusterCode, PropertyCode)
            GetEmployeeCalculatedSocialSecurityShares(Employee, CurrentPayrollMonth, CurrentPayrollMonth.PayMonth, SocialSecuritySalary, EmployeeShare, EmployerShare,
                                                      New List(Of MonthlyPayrollSSShareDetail), SocialSecuritySetup, SocialSecurityMember)
        End Sub

        ''' <summary>
        ''' For a member, each share type of the rules that apply to the employee adds its shares,
        ''' rounded to the currency's decimals (half away from zero), and one detail row; a
        ''' non-member gets zero shares and no rows.
        ''' </summary>
        Private Sub GetEmployeeCalculatedSocialSecurityShares(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal ForMonth As String, ByVal SocialSecuritySalary As Decimal,
                                                              ByRef EmployeeShare As Decimal, ByRef EmployerShare As Decimal, ByVal MonthlySocialSecurityShareDetails As List(Of MonthlyPayrollSSShareDetail),
                                                              ByVal SocialSecuritySetup As SocialSecuritySetup, ByVal SocialSecurityMember As Boolean)
            Dim TotalEmployeeShare As Decimal
            Dim TotalEmployerShare As Decimal
            Dim EmployeeExchangeRate As Decimal = CDec(GetExchangeRateByMonth(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.CurrencyCode))
            If EmployeeExchangeRate = 0 Then EmployeeExchangeRate = 1D
            Dim CurrencyDecimals As Integer = If(Employee.Currency IsNot Nothing, Employee.Currency.CurrencyDecimals, 2)
            If SocialSecurityMember Then
                For Each ShareTypeCode As Integer In GetEmployeeSocialSecurityShareTypes(Employee)
                    Dim Rule As SSShareRule = GetEmployeeSocialSecurityShareRule(Employee, ShareTypeCode)
                    Dim CurrentEmployeeShare, CurrentEmployerShare As Decimal
                    If SocialSecuritySetup IsNot Nothing AndAlso SocialSecuritySetup.UseIncrementalCalculation Then
                        CurrentEmployeeShare = GetIncrementalShareAmount(SocialSecuritySalary, Employee.EmployeeNumber, PayrollMonth, Rule, EmployeeExchangeRate, True)
                        CurrentEmployerShare = GetIncrementalShareAmount(SocialSecuritySalary, Employee.EmployeeNumber, PayrollMonth, Rule, EmployeeExchangeRate, False)
                    Else
                        CurrentEmployeeShare = GetShareAmount(SocialSecuritySalary, Rule, EmployeeExchangeRate, True)
                        CurrentEmployerShare = GetShareAmount(SocialSecuritySalary, Rule, EmployeeExchangeRate, False)
                    End If
                    TotalEmployeeShare += Math.Round(CurrentEmployeeShare, CurrencyDecimals, MidpointRounding.AwayFromZero)
                    TotalEmployerShare += Math.Round(CurrentEmployerShare, CurrencyDecimals, MidpointRounding.AwayFromZero)
                    MonthlySocialSecurityShareDetails.Add(New MonthlyPayrollSSShareDetail With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                                                               .EmployeeNumber = Employee.EmployeeNumber, .EmployeeShareAmount = Math.Round(CurrentEmployeeShare, CurrencyDecimals, MidpointRounding.AwayFromZero),
                                                                                               .EmployerShareAmount = Math.Round(CurrentEmployerShare, CurrencyDecimals, MidpointRounding.AwayFromZero), .ForMonth = ForMonth,
                                                                                               .PayMonth = PayrollMonth.PayMonth, .ShareTypeCode = ShareTypeCode})
                Next
            End If
            EmployeeShare = TotalEmployeeShare
            EmployerShare = TotalEmployerShare
        End Sub

        Private Function GetSocialSecurityShareRules(ByVal Employee As Employee) As IQueryable(Of SSShareRule)
            Dim NationalityCode As String = Employee.NationalityCode
            Dim Foreigner As Boolean = Employee.Foreigner
            Return DataContext.Set(Of SSShareRule)().Where(Function(R) R.ClusterCode = Employee.ClusterCode AndAlso R.PropertyCode = Employee.PropertyCode AndAlso
                                                                     (R.NationalityCode Is Nothing OrElse R.NationalityCode = NationalityCode) AndAlso R.Foreigner = Foreigner)
        End Function

        ''' <summary>The share types of the rules matching the employee's nationality (or any) and foreigner flag.</summary>
        Private Function GetEmployeeSocialSecurityShareTypes(ByVal Employee As Employee) As List(Of Integer)
            Return GetSocialSecurityShareRules(Employee).OrderBy(Function(R) R.RuleNumber).Select(Function(R) R.ShareTypeCode).ToList.Distinct.ToList
        End Function

        ''' <summary>The first matching rule of the share type, by rule number.</summary>
        Private Function GetEmployeeSocialSecurityShareRule(ByVal Employee As Employee, ByVal ShareTypeCode As Integer) As SSShareRule
            Return GetSocialSecurityShareRules(Employee).Where(Function(R) R.ShareTypeCode = ShareTypeCode).OrderBy(Function(R) R.RuleNumber).FirstOrDefault
        End Function

        ''' <summary>
        ''' The employee's (or employer's) percent of the salary, capped by the side's maximum and
        ''' by its part of the total maximum, both converted by the exchange rate.
        ''' </summary>
        Private Shared Function GetShareAmount(ByVal SocialSecuritySalary As Decimal, ByVal Rule As SSShareRule, ByVal ExchangeRate As Decimal, ByVal EmployeeSide As Boolean) As Decimal
            Dim Amount As Decimal = If(EmployeeSide, Rule.EmployeeSharePercent, Rule.EmployerSharePercent) / 100D * SocialSecuritySalary
            Dim Limit As Decimal? = GetShareLimit(Rule, ExchangeRate, EmployeeSide)
            If Limit.HasValue AndAlso Amount > Limit.Value Then Amount = Limit.Value
            Return Amount
        End Function

        Private Shared Function GetShareLimit(ByVal Rule As SSShareRule, ByVal ExchangeRate As Decimal, ByVal EmployeeSide As Boolean) As Decimal?
            Dim SideMax As Decimal? = If(EmployeeSide, Rule.EmployeeShareMax, Rule.EmployerShareMax)
            Dim Limit As Decimal? = If(SideMax.HasValue, SideMax.Value / ExchangeRate, CType(Nothing, Decimal?))
            Dim PercentSum As Decimal = Rule.EmployeeSharePercent + Rule.EmployerSharePercent
            If Rule.TotalShareMax.HasValue AndAlso PercentSum <> 0 Then
                Dim TotalPart As Decimal = If(EmployeeSide, Rule.EmployeeSharePercent, Rule.EmployerSharePercent) / PercentSum * (Rule.TotalShareMax.Value / ExchangeRate)
                If Not Limit.HasValue OrElse TotalPart < Limit.Value Then Limit = TotalPart
            End If
            Return Limit
        End Function

        ''' <summary>
        ''' The incremental share: the side's percent of the salary, unless with the year's earlier
        ''' shares it passes the limit times the months so far; then only what is left of that
        ''' accumulated limit over the earlier shares (zero once they reach it).
        ''' </summary>
        Private Function GetIncrementalShareAmount(ByVal SocialSecuritySalary As Decimal, ByVal EmployeeNumber As String, ByVal PayrollMonth As PayrollMonth, ByVal Rule As SSShareRule,
                                                   ByVal ExchangeRate As Decimal, ByVal EmployeeSide As Boolean) As Decimal
            Dim Amount As Decimal = If(EmployeeSide, Rule.EmployeeSharePercent, Rule.EmployerSharePercent) / 100D * SocialSecuritySalary
            Dim MaxLimit As Decimal? = GetShareLimit(Rule, ExchangeRate, EmployeeSide)
            Dim PreviousMonths As Integer = GetEmployeePreviousMonthsCount(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, EmployeeNumber, PayrollMonth)
            Dim ShareTypeCode As Integer = Rule.ShareTypeCode
            Dim PreviousShares As Decimal = GetMonthlyPayrolls(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode).
                Where(Function(MP) MP.EmployeeNumber = EmployeeNumber AndAlso MP.PayrollMonth.FirstDate.Year = PayrollMonth.FirstDate.Year AndAlso MP.PayrollMonth.FirstDate.Month < PayrollMonth.FirstDate.Month).
                ToList.SelectMany(Function(MP) MP.MonthlyPayrollSSShareDetails).Where(Function(D) D.ShareTypeCode = ShareTypeCode).
                Sum(Function(D) If(EmployeeSide, D.EmployeeShareAmount, D.EmployerShareAmount).GetValueOrDefault)
            If MaxLimit.HasValue AndAlso Amount + PreviousShares > (PreviousMonths + 1) * MaxLimit.Value Then
                Amount = If(PreviousShares < (PreviousMonths + 1) * MaxLimit.Value, (PreviousMonths + 1) * MaxLimit.Value - PreviousShares, 0D)
            End If
            Return Amount
        End Function

    End Class

End Namespace
