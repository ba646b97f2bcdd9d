' Private query helpers for the PR payroll manager that pick payroll calculation employees
' eligible for service charge or meals allowance, and group an employee's monthly allowances into
' AllowanceDetails. Each helper starts from another PR query and only narrows or reshapes its
' result.
Option Strict Off
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation.Employee
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Persistence

Namespace Daltedex.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR

    ''' <summary>
    ''' Keeps employees with a positive SCPoints value whose service charge is not a fixed amount;
    ''' the query stays deferred until the caller enumerates it.
    ''' </summary>
    Private Function GetEmployeesWithServiceChargePoints(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of Employee)
        Return (From E In GetPayrollCalculationEmployees(ClusterCode, PropertyCode, PayMonth) _
                Where E.FixedSCAmount = False AndAlso E.SCPoints > 0D)
    End Function

    Private Function GetEmployeesWithMealsAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of Employee)
        ' The meals allowance code is taken from the property's significant allowance registered
        ' under "MEL".
        Dim MealsAllowanceCode As String = GetST().GetPropertySignificantAllowance(ClusterCode, PropertyCode, "MEL").AllowanceCode
        Dim PM As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
        Dim V_FromDate As DateTime = Today
        Dim V_ToDate As DateTime = Today

        ' AsEnumerable moves filtering into memory, so each employee's service-period,
        ' unpaid-leave and allowance checks run as ordinary method calls per row.
        Dim Q = (From E In GetPayrollCalculationEmployees(ClusterCode, PropertyCode, PayMonth).AsEnumerable
                 Where CheckEmployeeServiceDuringPeriod(E.Status, E.EmploymentDate, PM.PeriodFirstDate, PM.PeriodLastDate, V_FromDate, V_ToDate) AndAlso
                    Not AppliedEmployeeLeaveUnPayExists(ClusterCode, PropertyCode, PayMonth, E.EmployeeNumber) AndAlso
                    CheckEmplyeeAllowancesInCompanyAndPropery(ClusterCode, PropertyCode, PayMonth.ToPayrollMonthDate.Year, PayMonth.ToPayrollMonthDate.Month, E.EmployeeNumber, MealsAllowanceCode)
                ).Select(Function(E) E)

        Return Q.ToList
    End Function

    Private Function GetAllowanceDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal AllowanceType As AllowanceTypes) As List(Of AllowanceDetails)
        ' Matches allowance codes by prefix against the enum member's name text, so codes that
        ' begin with that name are all included.
        Dim Q = (From A In GetMonthlyPayrollAllowancesByEmployee(ClusterCode, PropertyCode, PayMonth, EmployeeNumber).AsEnumerable
             Where A.AllowanceCode.StartsWith(AllowanceType.ToString)
        Group By Key = New With {.AllowanceCode = A.AllowanceCode, .AllowanceDescription = A.AllowanceDescription, .CurrencyCode = A.CurrencyCode, .CurrencyName = A.CurrencyName} Into G = Group
        Select New AllowanceDetails(Key.AllowanceCode, Key.AllowanceDescription, Key.CurrencyCode, Key.CurrencyName, G.ToList))

        Return Q.ToList
    End Function

End Class
End Namespace
