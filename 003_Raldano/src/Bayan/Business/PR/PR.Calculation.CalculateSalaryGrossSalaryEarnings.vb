' Computes gross salary earnings as the sum of allowance component amounts, skipping allowances
' flagged as excluded from claim.
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Calculate Gross Salary Earnings"

        ' Methods
        Private Function CalculateSalaryGrossSalaryEarnings(employee As Entities.Employee, allowanceComponents As IEnumerable(Of IAllowanceComponent)) As Decimal
            ' The sum is not rounded, and an empty or fully excluded set gives 0.
            Return allowanceComponents.Where(Function(a) Not a.Allowance.IsExcludedFromClaim).Sum(Function(e) e.Amount)
        End Function

#End Region

    End Class
End Namespace
