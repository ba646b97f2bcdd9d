' Computes an employee's employer and employee social security shares for one payroll month from
' an SSShareRule. Each share is a percentage of the social security salary, capped by that side's
' maximum and by its proportional part of a total maximum, with every maximum divided by the
' employee's exchange rate. GetEmployerShareAmount applies these caps to the single month. The two
' incremental methods apply the cap across the calendar year instead, using
' GetEmployeePreviousMonthsCount and the shares recorded for earlier months, so allowance left
' unused earlier can be taken now.
Imports System.Data.Entity
Imports System.Data.EntityClient
Imports System.Linq.Expressions
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.PR
Imports System.Data
Imports System.Data.Common
Imports System.Transactions
Imports System.Linq

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

        ''' <summary>
        ''' The employer maximum is applied first and then the employer's part of the total maximum,
        ''' so the smaller cap wins. Example: salary 1000 at 10% gives 100; EmployerShareMax 80 at
        ''' rate 1 cuts it to 80; TotalShareMax 120 with percents 5 and 10 gives 120 × 10/15 = 80,
        ''' leaving 80.
        ''' </summary>
        Private Function GetEmployerShareAmount(ByVal EmployeeSocialSecuritySalary As Decimal, ByVal SocialSecurityRule As SSShareRule, ByVal EmployeeExchangeRate As Decimal) As Decimal
            Dim ContractEmployerShare = (SocialSecurityRule.EmployerSharePercent / 100D * EmployeeSocialSecuritySalary)
            ' A rule without an employer maximum yields Nothing here, so the comparison below is
            ' skipped.
            Dim EmployerShareMax = SocialSecurityRule.EmployerShareMax / EmployeeExchangeRate
            Dim TotalShareMax As Decimal? = Nothing
            ' The sum check stops a rule whose two percents are both zero from dividing by zero.
            ' Such a rule has no total cap.
            If SocialSecurityRule.TotalShareMax IsNot Nothing AndAlso (SocialSecurityRule.EmployeeSharePercent + SocialSecurityRule.EmployerSharePercent) <> 0 Then
                ' Holds the employer's fraction of the combined percent, so the total maximum is
                ' split between the two sides in proportion to their rates.
                Dim EmployeeShareFactor = SocialSecurityRule.EmployerSharePercent / (SocialSecurityRule.EmployeeSharePercent + SocialSecurityRule.EmployerSharePercent)
                TotalShareMax = EmployeeShareFactor * SocialSecurityRule.TotalShareMax / EmployeeExchangeRate
            End If
            If EmployerShareMax IsNot Nothing AndAlso ContractEmployerShare > EmployerShareMax Then
                ContractEmployerShare = EmployerShareMax
            End If
            If TotalShareMax IsNot Nothing AndAlso ContractEmployerShare > TotalShareMax Then
                ContractEmployerShare = TotalShareMax
            End If
            Return ContractEmployerShare
        End Function

        ''' <summary>
        ''' Here the cap is a yearly running allowance. After n earlier payroll records this year,
        ''' the shares through this month may reach at most (n + 1) × MaxLimit.
        ''' </summary>
        Private Function GetIncrementalEmployeeShareAmount(ByVal SocialSecuritySalary As Decimal, ByVal EmployeeNumber As String, ByVal PayrollMonth As PayrollMonth, ByVal SocialSecurityRule As SSShareRule, ByVal EmployeeExchangeRate As Decimal) As Decimal
            Dim ContractEmployeeShare = (SocialSecurityRule.EmployeeSharePercent / 100D * SocialSecuritySalary)
            Dim EmployeeShareMax = SocialSecurityRule.EmployeeShareMax / EmployeeExchangeRate
            Dim EmployeeShareLimit As Decimal? = Nothing
            If SocialSecurityRule.TotalShareMax IsNot Nothing AndAlso (SocialSecurityRule.EmployeeSharePercent + SocialSecurityRule.EmployerSharePercent) <> 0 Then
                Dim EmployeeShareFactor = SocialSecurityRule.EmployeeSharePercent / (SocialSecurityRule.EmployeeSharePercent + SocialSecurityRule.EmployerSharePercent)
                EmployeeShareLimit = EmployeeShareFactor * (SocialSecurityRule.TotalShareMax / EmployeeExchangeRate)
            End If

            'Get Max Limit For Employee Share
            Dim MaxLimit As Decimal? = Nothing
            ' MaxLimit is the smaller cap when both exist and whichever one exists otherwise. When
            ' neither exists it is Nothing, and the full percentage is returned.
            If EmployeeShareMax IsNot Nothing AndAlso EmployeeShareLimit Is Nothing Then
                MaxLimit = EmployeeShareMax
            ElseIf EmployeeShareLimit IsNot Nothing AndAlso EmployeeShareMax Is Nothing Then
                MaxLimit = EmployeeShareLimit
            ElseIf EmployeeShareMax IsNot Nothing AndAlso EmployeeShareLimit IsNot Nothing Then
                If EmployeeShareMax < EmployeeShareLimit Then
                    MaxLimit = EmployeeShareMax
                Else
                    MaxLimit = EmployeeShareLimit
                End If
            End If

            'Get Contract Employee Share Total According to Maximum Limit
            Dim NewCalculatedContractEmployeeShare As Integer = GetEmployeePreviousMonthsCount(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, EmployeeNumber, PayrollMonth)
            ' Earlier totals are taken for this rule's share type only. The month count does not
            ' depend on share type.
            Dim TotalEmployeeShareForPreviousMonths As Decimal = GetTotalEmployeeShareForPreviousMonths(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, EmployeeNumber, PayrollMonth, CStr(SocialSecurityRule.ShareTypeCode))
            ' Example: MaxLimit 50 and two earlier months totalling 80, with 90 due now. Because
            ' 170 exceeds 150, the share becomes 150 − 80 = 70. That is more than one month's cap,
            ' because unused allowance carries forward.
            If MaxLimit IsNot Nothing AndAlso
                (ContractEmployeeShare + TotalEmployeeShareForPreviousMonths) > ((NewCalculatedContractEmployeeShare + 1) * MaxLimit) Then

                'Get Last New Contract Employee Share According to Max Limit
                If (TotalEmployeeShareForPreviousMonths < (NewCalculatedContractEmployeeShare + 1) * MaxLimit) Then
                    ContractEmployeeShare = (NewCalculatedContractEmployeeShare + 1) * MaxLimit - TotalEmployeeShareForPreviousMonths
                Else
                    ' Earlier months have already used the whole allowance, so nothing is charged
                    ' now. The result is never negative.
                    ContractEmployeeShare = 0
                End If
            End If
            Return ContractEmployeeShare
        End Function

        ''' <summary>
        ''' Follows the same steps as GetIncrementalEmployeeShareAmount, but uses the employer
        ''' percent, the employer maximum, the employer's part of the total maximum and the employer
        ''' totals of earlier months.
        ''' </summary>
        Private Function GetIncrementalEmployerShareAmount(ByVal SocialSecuritySalary As Decimal, ByVal EmployeeNumber As String, ByVal PayrollMonth As PayrollMonth, ByVal SocialSecurityRule As SSShareRule, ByVal EmployeeExchangeRate As Decimal) As Decimal
            Dim ContractEmployerShare = (SocialSecurityRule.EmployerSharePercent / 100D * SocialSecuritySalary)
            Dim EmployerShareMax = SocialSecurityRule.EmployerShareMax / EmployeeExchangeRate
            Dim EmployerShareLimit As Decimal? = Nothing
            If SocialSecurityRule.TotalShareMax IsNot Nothing AndAlso (SocialSecurityRule.EmployeeSharePercent + SocialSecurityRule.EmployerSharePercent) <> 0 Then
                Dim EmployeeShareFactor = SocialSecurityRule.EmployerSharePercent / (SocialSecurityRule.EmployeeSharePercent + SocialSecurityRule.EmployerSharePercent)
                EmployerShareLimit = EmployeeShareFactor * (SocialSecurityRule.TotalShareMax / EmployeeExchangeRate)
            End If

            'Get Max Limit For Employer Share
            Dim MaxLimit As Decimal? = Nothing
            If EmployerShareMax IsNot Nothing AndAlso EmployerShareLimit Is Nothing Then
                MaxLimit = EmployerShareMax
            ElseIf EmployerShareLimit IsNot Nothing AndAlso EmployerShareMax Is Nothing Then
                MaxLimit = EmployerShareLimit
            ElseIf EmployerShareMax IsNot Nothing AndAlso EmployerShareLimit IsNot Nothing Then
                If EmployerShareMax < EmployerShareLimit Then
                    MaxLimit = EmployerShareMax
                Else
                    MaxLimit = EmployerShareLimit
                End If
            End If

            'Get Contract Employer Share Total According to Maximum Limit
            Dim NewCalculatedContractEmployerShare As Integer = GetEmployeePreviousMonthsCount(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, EmployeeNumber, PayrollMonth)
            Dim TotalEmployerShareForPreviousMonths As Decimal = GetTotalEmployerShareForPreviousMonths(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode, EmployeeNumber, PayrollMonth, CStr(SocialSecurityRule.ShareTypeCode))
            ' Once the previous employer totals plus this month's share pass (n + 1) × MaxLimit,
            ' only the remainder is charged, or zero if none is left.
            If MaxLimit IsNot Nothing AndAlso
                (ContractEmployerShare + TotalEmployerShareForPreviousMonths) > ((NewCalculatedContractEmployerShare + 1) * MaxLimit) Then

                'Get Last New Contract Employer Share According to Max Limit
                If (TotalEmployerShareForPreviousMonths < (NewCalculatedContractEmployerShare + 1) * MaxLimit) Then
                    ContractEmployerShare = (NewCalculatedContractEmployerShare + 1) * MaxLimit - TotalEmployerShareForPreviousMonths
                Else
                    ContractEmployerShare = 0
                End If
            End If
            Return ContractEmployerShare
        End Function

        ''' <summary>
        ''' Counts this employee's payroll records whose payroll month starts earlier in the same
        ''' calendar year. January therefore always gives zero, and the yearly allowance restarts
        ''' each year. It counts the matching records returned by GetMonthlyPayrolls, not distinct
        ''' months.
        ''' </summary>
        Private Function GetEmployeePreviousMonthsCount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayrollMonth As PayrollMonth) As Integer
            Return GetMonthlyPayrolls(ClusterCode, PropertyCode).Where(Function(MonthlyPayroll) _
                                                                           MonthlyPayroll.EmployeeNumber = EmployeeNumber _
                                                                       AndAlso MonthlyPayroll.PayrollMonth.FirstDate.Year = PayrollMonth.FirstDate.Year _
                                                                       AndAlso MonthlyPayroll.PayrollMonth.FirstDate.Month < PayrollMonth.FirstDate.Month).Count
        End Function

    End Class
End Namespace
