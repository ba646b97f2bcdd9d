' Computes payroll social security shares and allowance averages for one employee.
' RecalculateEmployeeSocialSecurityShares drives the share path by calling
' GetEmployeeCalculatedSocialSecurityShares. That method picks the share types that fit the
' employee's nationality and foreigner flag, takes the lowest-numbered rule for each type, and
' prices each type with either a plain or an incremental calculation. Each share is rounded to the
' currency's decimals. The totals are then written back to the employee, the per-type detail rows
' replace those on the monthly payroll, and changes are saved. GetAverageAllowanceAmount divides a
' year's allowance total by the number of payroll records the employee has in that year.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.PR


    Partial Public Class PR
        Inherits BusinessManagerBase


#Region " Calculation Routines "

        ''' <summary>
        ''' Averages one allowance over the months the employee was actually paid in the given year,
        ''' not over twelve. Example: 1,200 paid across 4 payroll records gives 300. With no payroll
        ''' records the result is 0 rather than a division by zero.
        ''' </summary>
        Private Function GetAverageAllowanceAmount(ByVal Employee As Employee, ByVal AllowanceCode As String, ByVal Year As Integer) As Decimal

            Dim AverageAllowanceAmount As Decimal
            Dim EmployeeMonthsCount As Integer
            Dim TotalAmount As Decimal
            Dim MonthlyPayrollAllowances = GetMonthlyPayrollAllowances(Employee.ClusterCode, Employee.PropertyCode)

            ' The year is matched on the calendar year of the payroll month's first date. Sum over
            ' nullable amounts yields Nothing when no row matches, so GetValueOrDefault turns an
            ' empty set into 0.
            TotalAmount = (From Allowance In MonthlyPayrollAllowances
                           Where Allowance.EmployeeNumber = Employee.EmployeeNumber _
                           AndAlso Allowance.AllowanceCode = AllowanceCode _
                           AndAlso Allowance.PayrollMonth.FirstDate.Year = Year
                           Select AllowanceTotalAmount = Allowance.TotalAmount).Sum.GetValueOrDefault

            EmployeeMonthsCount = GetEmployeeMonthsCountByYear(Employee, Year)

            AverageAllowanceAmount = If(EmployeeMonthsCount > 0, TotalAmount / EmployeeMonthsCount, 0)

            Return AverageAllowanceAmount

        End Function

        ''' <summary>
        ''' Counts the employee's monthly payroll records whose payroll month starts in Year. Each
        ''' record counts once, so two records with the same pay month count as two.
        ''' </summary>
        Private Function GetEmployeeMonthsCountByYear(ByVal Employee As Employee, ByVal Year As Integer) As Integer

            Dim MonthlyPayrolls = GetMonthlyPayrolls(Employee.ClusterCode, Employee.PropertyCode).Where(Function(MonthlyPayroll) MonthlyPayroll.EmployeeNumber = Employee.EmployeeNumber AndAlso MonthlyPayroll.PayrollMonth.FirstDate.Year = Year).Select(Function(MonthlyPayroll) MonthlyPayroll.PayMonth)

            Return MonthlyPayrolls.Count

        End Function

        ''' <summary>
        ''' Recomputes the shares from the employee's stored SS salary (0 when none) for the pay
        ''' month itself, stores the totals on the employee and replaces the payroll's detail rows.
        ''' Commit is passed through to SaveChanges.
        ''' </summary>
        Private Sub RecalculateEmployeeSocialSecurityShares(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal MonthlyPayroll As MonthlyPayroll, ByVal SocialSecutitySetup As SocialSecuritySetup, ByVal Commit As Boolean)

            Dim EmployeeShare As Decimal
            Dim EmployerShare As Decimal
            Dim MonthlySocialSecurityShareDetails As List(Of MonthlyPayrollSSShareDetail)

            Try
                MonthlySocialSecurityShareDetails = New List(Of MonthlyPayrollSSShareDetail)
                ' A fresh list is passed because the callee only appends to it.
                GetEmployeeCalculatedSocialSecurityShares(Employee, PayrollMonth, PayrollMonth.PayMonth, Employee.SSSalary.GetValueOrDefault, EmployeeShare, EmployerShare, MonthlySocialSecurityShareDetails, SocialSecutitySetup, Employee.SSMember)
                UpdateEmployeeSocialSecurityShares(Employee, EmployeeShare, EmployerShare, False)
                ' Clearing before adding keeps only this run's rows, so recalculating twice does
                ' not duplicate the per-type details.
                MonthlyPayroll.MonthlyPayrollSSShareDetails.Clear()
                For Each MonthlySocialSecurityShareDetail As MonthlyPayrollSSShareDetail In MonthlySocialSecurityShareDetails
                    MonthlyPayroll.MonthlyPayrollSSShareDetails.Add(MonthlySocialSecurityShareDetail)
                Next
                SaveChanges(Commit)
            Catch ex As Exception
                ' Any failure is rethrown as PayrollCalculationException with a lexicon title and
                ' the inner exception's message when one exists, otherwise the outer message.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("RecalculateEmployeeSocialSecurityShares").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try

        End Sub

        ''' <summary>
        ''' Adds the per-type shares into the ByRef totals and appends one detail row per share type
        ''' to the caller's list. When SocialSecurityMember is false, nothing is appended and both
        ''' totals come back 0.
        ''' </summary>
        Private Sub GetEmployeeCalculatedSocialSecurityShares(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal ForMonth As String, ByVal SocialSecuritySalary As Decimal, ByRef EmployeeShare As Decimal, ByRef EmployerShare As Decimal, ByVal MonthlySocialSecurityShareDetails As List(Of MonthlyPayrollSSShareDetail), ByVal SocialSecuritySetup As SocialSecuritySetup, ByVal SocialSecurityMember As Boolean)

            Dim TotalEmployeeShare As Decimal
            Dim TotalEmployerShare As Decimal
            Dim EmployeeExchangeRate As Decimal
            Dim CurrencyDecimals As Integer
            Dim EmployeeShareRuleTypes As List(Of Integer)
            Dim SocialSecurityRule As SSShareRule
            Dim CurrentEmployeeShare As Decimal
            Dim CurrentEmployerShare As Decimal
            Dim MonthlySocialSecurityShareDetail As MonthlyPayrollSSShareDetail

            ' This is the rate for the payroll month and the employee's currency; the amount
            ' functions divide rule caps by it.
            EmployeeExchangeRate = GetExchangeRateByMonth(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.PayMonth, Employee.CurrencyCode)
            CurrencyDecimals = Employee.Currency.CurrencyDecimals
            If SocialSecurityMember Then
                EmployeeShareRuleTypes = GetEmployeeSocialSecurityShareTypes(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).ToList
                For Each EmployeeShareRuleType As Integer In EmployeeShareRuleTypes
                    SocialSecurityRule = GetEmployeeSocialSecurityShareRule(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeShareRuleType)
                    ' The setup decides for all share types at once whether the incremental or the
                    ' plain calculation is used.
                    If SocialSecuritySetup.UseIncrementalCalculation Then
                        CurrentEmployeeShare = GetIncrementalEmployeeShareAmount(SocialSecuritySalary, Employee.EmployeeNumber, PayrollMonth, SocialSecurityRule, EmployeeExchangeRate)
                        CurrentEmployerShare = GetIncrementalEmployerShareAmount(SocialSecuritySalary, Employee.EmployeeNumber, PayrollMonth, SocialSecurityRule, EmployeeExchangeRate)
                    Else
                        CurrentEmployeeShare = GetEmployeeShareAmount(SocialSecuritySalary, SocialSecurityRule, EmployeeExchangeRate)
                        CurrentEmployerShare = GetEmployerShareAmount(SocialSecuritySalary, SocialSecurityRule, EmployeeExchangeRate)
                    End If
                    ' Each share is rounded before it is summed, so the totals equal the sum of
                    ' the detail rows. Example with 2 decimals: 10.005 and 5.005 become 10.01 and
                    ' 5.01, for a total of 15.02. Rounding the raw sum 15.010 would give 15.01
                    ' instead.
                    TotalEmployeeShare += Math.Round(CurrentEmployeeShare, CurrencyDecimals, MidpointRounding.AwayFromZero)
                    TotalEmployerShare += Math.Round(CurrentEmployerShare, CurrencyDecimals, MidpointRounding.AwayFromZero)
                    MonthlySocialSecurityShareDetail = New MonthlyPayrollSSShareDetail With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode, .EmployeeNumber = Employee.EmployeeNumber, .EmployeeShareAmount = Math.Round(CurrentEmployeeShare, CurrencyDecimals, MidpointRounding.AwayFromZero), .EmployerShareAmount = Math.Round(CurrentEmployerShare, CurrencyDecimals, MidpointRounding.AwayFromZero), .ForMonth = ForMonth, .PayMonth = PayrollMonth.PayMonth, .ShareTypeCode = EmployeeShareRuleType}
                    MonthlySocialSecurityShareDetails.Add(MonthlySocialSecurityShareDetail)
                Next
            End If
            EmployeeShare = TotalEmployeeShare
            EmployerShare = TotalEmployerShare

        End Sub

        ''' <summary>
        ''' Returns distinct share type codes from rules that match the employee's foreigner flag
        ''' and either carry no nationality or the employee's nationality.
        ''' </summary>
        Private Function GetEmployeeSocialSecurityShareTypes(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As List(Of Integer)

            Dim SocialSecurityRules As IQueryable(Of SSShareRule)
            Dim Employee As Employee
            Dim SocialSecurityShareTypes As IQueryable(Of Integer)

            Employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            SocialSecurityRules = GetST().GetSocialSecurityShareRules(ClusterCode, PropertyCode)
            SocialSecurityShareTypes = (From R In SocialSecurityRules
                                        Where (R.NationalityCode Is Nothing OrElse R.NationalityCode = Employee.NationalityCode) _
                                        AndAlso R.Foreigner = Employee.Foreigner
                                        Order By R.RuleNumber
                                        Select R.ShareTypeCode).Distinct

            Return SocialSecurityShareTypes.ToList

        End Function

        ''' <summary>
        ''' Picks the rule with the lowest RuleNumber among those matching the employee and the
        ''' share type. A rule with the employee's nationality does not outrank a nationality-free
        ''' one; only RuleNumber decides. Returns Nothing when no rule matches.
        ''' </summary>
        Private Function GetEmployeeSocialSecurityShareRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal ShareTypeCode As String) As SSShareRule

            Dim SocialSecurityShareRules As IQueryable(Of SSShareRule)
            Dim Employee As Employee
            Dim Country As Country
            Dim SocialSecurityRule As SSShareRule
            Dim FilteredRules As IQueryable(Of SSShareRule)

            Employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Country = GetST().GetProperty(ClusterCode, PropertyCode).Country
            SocialSecurityShareRules = GetST().GetSocialSecurityShareRules(ClusterCode, PropertyCode)

            ' ShareTypeCode arrives as a string and is converted to Double for the comparison with
            ' the rule's code.
            FilteredRules = From R In SocialSecurityShareRules _
                            Where (R.NationalityCode = Employee.NationalityCode Or R.NationalityCode Is Nothing) _
                            AndAlso R.Foreigner = Employee.Foreigner _
                            AndAlso R.ShareTypeCode = CType(ShareTypeCode, Double)

            SocialSecurityRule = (From R In FilteredRules Order By R.RuleNumber).FirstOrDefault

            Return SocialSecurityRule

        End Function

        ''' <summary>
        ''' The share is a percent of the salary, capped by the employee cap and by the employee's
        ''' proportional part of the total cap. Both caps are converted by dividing by the exchange
        ''' rate, and the lower cap wins. Example: salary 2,000, 7% employee, 14% employer,
        ''' TotalShareMax 300, rate 1. The raw share is 140, the total cap is 7/21 × 300 = 100, so
        ''' the result is 100. The caller does the rounding.
        ''' </summary>
        Private Function GetEmployeeShareAmount(ByVal EmployeeSocialSecuritySalary As Decimal, ByVal SocialSecurityRule As SSShareRule, ByVal EmployeeExchangeRate As Decimal) As Decimal

            Dim EmployeeShareAmount As Decimal
            Dim EmployeeMaxShareAmount As Decimal?
            Dim TotalMaxShareAmount As Decimal?

            EmployeeShareAmount = SocialSecurityRule.EmployeeSharePercent / 100 * EmployeeSocialSecuritySalary
            EmployeeMaxShareAmount = If(SocialSecurityRule.EmployeeShareMax Is Nothing, Nothing, SocialSecurityRule.EmployeeShareMax / EmployeeExchangeRate)
            ' The zero-sum check avoids dividing by zero when both percents are 0; in that case
            ' only the employee cap can apply.
            If SocialSecurityRule.TotalShareMax IsNot Nothing AndAlso (SocialSecurityRule.EmployeeSharePercent + SocialSecurityRule.EmployerSharePercent) <> 0 Then
                TotalMaxShareAmount = ((SocialSecurityRule.EmployeeSharePercent / (SocialSecurityRule.EmployeeSharePercent + SocialSecurityRule.EmployerSharePercent)) * (SocialSecurityRule.TotalShareMax.GetValueOrDefault / EmployeeExchangeRate))
            End If
            If EmployeeMaxShareAmount IsNot Nothing AndAlso EmployeeShareAmount > EmployeeMaxShareAmount Then
                EmployeeShareAmount = EmployeeMaxShareAmount
            End If
            If TotalMaxShareAmount IsNot Nothing AndAlso EmployeeShareAmount > TotalMaxShareAmount Then
                EmployeeShareAmount = TotalMaxShareAmount
            End If
            Return EmployeeShareAmount

        End Function

#End Region

    End Class

End Namespace
