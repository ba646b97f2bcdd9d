Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The social security salary from the employee's profile rather than the month's
        ''' calculation (PR.SocialSecuritySalary calls it when the setup does not base it on the monthly payroll), as
        ''' the Bayan business project's member of the same name: the current basic salary, plus the
        ''' profile allowances included in social security that run in the payroll month (summed per
        ''' code, each code less its exemption as GetEmployeeSocialSecurityAllowanceExemptionAmount
        ''' gives it), floored at zero; then the setup's minimum and maximum, converted into the
        ''' employee's currency by the month's exchange rate, as GetSocialSecuritySalaryBasedOnMonthCalculation
        ''' applies them.
        ''' </summary>
        Private Function GetSocialSecuritySalaryBasedOnEmployeeProfileData(Employee As Employee, PayrollMonth As PayrollMonth, SocialSecuritySetup As SocialSecuritySetup, ServiceChargeSetup As ServiceChargeSetup, PayrollSetup As PayrollSetup, BonusSalarySetup As BonusSalarySetup) As Decimal
            Dim ExchangeRate As Decimal = CDec(GetExchangeRateByMonth(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.CurrencyCode))
            If ExchangeRate <= 0 Then ExchangeRate = 1D
            Dim BasicSalary As Decimal = Employee.CurrentBasicSalary.GetValueOrDefault

            Dim SSAllowanceCodes As List(Of String) = GetST().GetAllowances(Employee.ClusterCode, Employee.PropertyCode).Where(Function(A) A.IncludedInSocialSecurity).Select(Function(A) A.AllowanceCode).ToList
            Dim AmountsByCode = Employee.EmployeeAllowances.
                Where(Function(A) SSAllowanceCodes.Contains(A.AllowanceCode) AndAlso A.StartDate <= PayrollMonth.LastDate AndAlso (Not A.EndDate.HasValue OrElse A.EndDate.Value >= PayrollMonth.FirstDate)).
                GroupBy(Function(A) A.AllowanceCode).ToDictionary(Function(G) G.Key, Function(G) G.Sum(Function(A) A.AllowanceAmount))

            Dim AllowancesIncluded As Decimal = AmountsByCode.Sum(Function(A) A.Value - GetEmployeeSocialSecurityAllowanceExemptionAmount(Employee, PayrollMonth, BasicSalary, ExchangeRate, A.Key, A.Value))
            Dim SocialSecuritySalary As Decimal = BasicSalary + AllowancesIncluded
            If SocialSecuritySalary < 0 Then SocialSecuritySalary = 0

            If SocialSecuritySetup.MinimumSalary.HasValue AndAlso SocialSecuritySalary < SocialSecuritySetup.MinimumSalary.Value / ExchangeRate Then
                SocialSecuritySalary = SocialSecuritySetup.MinimumSalary.Value / ExchangeRate
            End If
            If SocialSecuritySetup.MaximumSalary.HasValue AndAlso SocialSecuritySalary > SocialSecuritySetup.MaximumSalary.Value / ExchangeRate Then
                SocialSecuritySalary = SocialSecuritySetup.MaximumSalary.Value / ExchangeRate
            End If
            Return SocialSecuritySalary
        End Function

    End Class

End Namespace
