' Builds, on first read, the payslip's list of monthly allowance rows and caches it for later
' reads. Monthly allowance rows from PR are kept only where their pay month and employee match an
' entry in FilterView. Each kept row is then enriched with the allowance names and in-kind flag
' from ST's allowance definitions for the same cluster and property codes.
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn.Payroll.Payslip

Namespace Daltedex.Business.Reports
Partial Public Class PayslipReport
    Inherits MonthlyPayrollBase

#Region "Private Members"
    ''' <summary>
    ''' Cache behind the property; Nothing means the list has not been built yet.
    ''' </summary>
    Private _MonthlyAllowancesDataSource As List(Of MonthlyPayrollAllowance)
#End Region

#Region "Public Properties"
    Public ReadOnly Property MonthlyPayRollAllowancesList As List(Of MonthlyPayrollAllowance)
        Get
            ' An empty result is still a list rather than Nothing, so it is cached and not
            ' requeried.
            If _MonthlyAllowancesDataSource Is Nothing Then
                ' Both sources are read with the ClusterCode and PropertyCode current at first
                ' access; later reads reuse this snapshot while the field stays set.
                Dim DataSource = PR.GetMonthlyPayrollAllowances(ClusterCode, PropertyCode)
                Dim Allowances = ST.GetAllowances(ClusterCode, PropertyCode)

                ' These are inner joins, so a monthly row with no matching FilterView entry or
                ' allowance definition is dropped. A row matching two filter entries appears
                ' twice. Empty nullable numbers become zero, so a missing AllowanceDays reads 0.
                _MonthlyAllowancesDataSource = (From MonthlyAllowance In DataSource
                                                Join Filter In FilterView
                                                    On MonthlyAllowance.PayMonth Equals Filter.PayMonth _
                                                    And MonthlyAllowance.EmployeeNumber Equals Filter.EmployeeNumber
                                                Join Allowance In Allowances
                                                    On MonthlyAllowance.AllowanceCode Equals Allowance.AllowanceCode
                                                Select New MonthlyPayrollAllowance With
                                                    {
                                                        .ClusterCode = MonthlyAllowance.ClusterCode,
                                                        .PropertyCode = MonthlyAllowance.PropertyCode,
                                                        .EmployeeNumber = MonthlyAllowance.EmployeeNumber,
                                                        .AllowanceCode = MonthlyAllowance.AllowanceCode,
                                                        .AllowanceName = Allowance.AllowanceName,
                                                        .AllowanceNameAlternate = Allowance.AllowanceNameAlternate,
                                                        .PayMonth = MonthlyAllowance.PayMonth,
                                                        .TotalAmount = If(MonthlyAllowance.TotalAmount.HasValue, MonthlyAllowance.TotalAmount, Decimal.Zero),
                                                        .AllowanceAmount = If(MonthlyAllowance.AllowanceAmount.HasValue, MonthlyAllowance.AllowanceAmount, Decimal.Zero),
                                                        .AllowanceDays = If(MonthlyAllowance.AllowanceDays.HasValue, MonthlyAllowance.AllowanceDays, Decimal.Zero),
                                                        .CalculatedAllowanceDays = If(MonthlyAllowance.CalculatedAllowanceDays.HasValue, MonthlyAllowance.CalculatedAllowanceDays, Decimal.Zero),
                                                        .CalculatedAmount = If(MonthlyAllowance.CalculatedAmount.HasValue, MonthlyAllowance.CalculatedAmount, Decimal.Zero),
                                                        .OriginalAmount = If(MonthlyAllowance.OriginalAmount.HasValue, MonthlyAllowance.OriginalAmount, Decimal.Zero),
                                                        .InKind = Allowance.Inkind
                                                    }).ToList()
            End If
            Return _MonthlyAllowancesDataSource
        End Get
    End Property
#End Region
End Class
End Namespace
