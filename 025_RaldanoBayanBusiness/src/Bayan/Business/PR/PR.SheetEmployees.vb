' The employee lookups of the payroll sheets that PR.LaborSheets calls by user ID and no file holds.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The basic details of the employees the user may see in the currency, of the types
        ''' (comma-separated codes, none for all) and in the state (none for all); archived
        ''' employees are included when the pay month is closed.
        ''' </summary>
        Private Function GetEmployeesBasicViewForSheets(ClusterCode As String, PropertyCode As String, UserID As Integer, PayMonth As String, CurrencyCode As String, EmployeeTypes As String, EmployeeStateCode As String) As List(Of Views.HR.EmployeeProfile.BasicDetails)
            Return CreateEmployeesBasicViewForSheets(GetEmployees(ClusterCode, PropertyCode, CStr(UserID), CurrencyCode, SplitCodes(EmployeeTypes), EmployeeStateCode,
                                                                  Not String.IsNullOrEmpty(PayMonth) AndAlso PayrollMonthIsClosed(ClusterCode, PropertyCode, PayMonth)))
        End Function

        ''' <summary>
        ''' The same without a pay month: archived employees are left out, as on the sheets.
        ''' </summary>
        Private Function GetEmployeesBasicViewForSheets(ClusterCode As String, PropertyCode As String, UserID As Integer, CurrencyCode As String, EmployeeTypes As String, EmployeeStateCode As String) As List(Of Views.HR.EmployeeProfile.BasicDetails)
            Return CreateEmployeesBasicViewForSheets(GetEmployeesForSheets(ClusterCode, PropertyCode, CStr(UserID), CurrencyCode, SplitCodes(EmployeeTypes), EmployeeStateCode))
        End Function

        Private Shared Function SplitCodes(Codes As String) As List(Of String)
            If String.IsNullOrEmpty(Codes) Then Return New List(Of String)
            Return Codes.Split(","c).Where(Function(C) C <> "").ToList
        End Function

        Private Shared Function CreateEmployeesBasicViewForSheets(Employees As IQueryable(Of Employee)) As List(Of Views.HR.EmployeeProfile.BasicDetails)
            Return Employees.OrderBy(Function(E) E.EmployeeNumber).AsEnumerable.Select(Function(E) New Views.HR.EmployeeProfile.BasicDetails(E)).ToList
        End Function

    End Class

End Namespace
