' The Bayan PR's own helpers that the first commit's Bayan files call and do not hold, following the
' Daltedex line's PR (PR.4.vb) in Bayan's types.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation.Employee
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.PR

    Partial Public Class PR

    Private Function GetAllowanceDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal AllowanceType As AllowanceTypes) As List(Of AllowanceDetails)
        Dim Q = (From A In GetMonthlyPayrollAllowancesByEmployee(ClusterCode, PropertyCode, PayMonth, EmployeeNumber).AsEnumerable
             Where A.AllowanceCode.StartsWith(AllowanceType.ToString)
        Group By Key = New With {.AllowanceCode = A.AllowanceCode, .AllowanceDescription = A.AllowanceDescription, .CurrencyCode = A.CurrencyCode, .CurrencyName = A.CurrencyName} Into G = Group
        Select New AllowanceDetails(Key.AllowanceCode, Key.AllowanceDescription, Key.CurrencyCode, Key.CurrencyName, G.ToList))

        Return Q.ToList
    End Function
    Private Function GetEmployeesWithServiceChargePoints(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of Employee)
        ' Employees on a fixed service-charge amount are left out, as are those with zero or
        ' negative points. The result stays an IQueryable, so callers can add filters before it
        ' runs.
        Return (From E In GetPayrollCalculationEmployees(ClusterCode, PropertyCode, PayMonth) _
                Where E.FixedSCAmount = False AndAlso E.SCPoints > 0D)
    End Function

    End Class

End Namespace
