' Builds summarized employee lists for a user, optionally narrowed to one unit and filtered by
' employee state code or archive flag. Each by-unit method loads the user's employees and the
' unit's employees as two separate lists. It keeps the unit employees whose state code matches and
' whose EmployeeNumber also appears in the user's list. Every result is mapped through
' CastToSummarizedMainDetailsFromEmployee. The blocked check passes the cluster, property and
' employee number to the ST manager.
Imports System.Transactions
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.Common
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Enums
Imports Raldano.Bayan.Entities.Extensions.Views.ST.Periods
Imports Raldano.Bayan.Entities.Extensions.Views.TK.GeneralEmployee
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Persistence
Imports Raldano.Core

Namespace Bayan.Business.HR

  Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

#Region "Employee"

    Public Function GetArchivedEmployeesView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) Implements Interfaces.HR.IHR.GetArchivedEmployeesView

      ' The Archived filter runs on the terminated set returned for this user. Because the Select
      ' comes after AsEnumerable, the cast runs as ordinary in-memory code and never has to be
      ' translated into a query.
      Dim query = GetTerminatedEmployeesByUserID(ClusterCode, PropertyCode, UserID, True) _
                                    .Where(Function(Employee) Employee.Archived = True).AsEnumerable() _
                                    .Select(Function(employee) CastToSummarizedMainDetailsFromEmployee(employee) _
                                    ).ToList()

      Return query

    End Function

    Public Function GetCurrentEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) Implements Interfaces.HR.IHR.GetCurrentEmployeesViewByUnitID

      Dim EmployeesUnderUser As List(Of Entities.Employee) = GetCurrentEmployeesByUserID(ClusterCode, PropertyCode, UserID).ToList()
      ' ToList materializes the unit's employees, so the Where below runs in memory and can test
      ' against the plain EmployeesUnderUser list.
      Dim EmployeesUnderUnit As IQueryable(Of Entities.Employee) = GetEmployeesByUnitID(ClusterCode, PropertyCode, UnitID, Nothing, True).ToList().AsQueryable()
      ' Membership is matched by EmployeeNumber with a linear Any, so the cost grows with both
      ' list sizes. For example, 50 unit employees and 200 user employees need up to 10,000
      ' comparisons. If the user has no employees, the result is empty.
      Dim Employees As List(Of Entities.Employee) = EmployeesUnderUnit.Where(Function(E) E.EmployeeStateCode = "C" _
                                                  AndAlso EmployeesUnderUser.Any(Function(x) x.EmployeeNumber = E.EmployeeNumber)).ToList()

      Return Employees.Select(Function(employee) CastToSummarizedMainDetailsFromEmployee(employee) _
                                                       ).ToList()

    End Function

    Public Function GetTerminatedEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) Implements Interfaces.HR.IHR.GetTerminatedEmployeesViewByUnitID

      ' The terminated set is fetched with False as its last argument, whereas the archived
      ' methods pass True.
      Dim EmployeesUnderUser As List(Of Entities.Employee) = GetTerminatedEmployeesByUserID(ClusterCode, PropertyCode, UserID, False).ToList()
      Dim EmployeesUnderUnit As IQueryable(Of Entities.Employee) = GetEmployeesByUnitID(ClusterCode, PropertyCode, UnitID, Nothing, True).ToList().AsQueryable()
      ' This uses the same intersection as the current view, with state code "T" in place of "C".
      Dim Employees As List(Of Entities.Employee) = EmployeesUnderUnit.Where(Function(E) E.EmployeeStateCode = "T" _
                                                  AndAlso EmployeesUnderUser.Any(Function(x) x.EmployeeNumber = E.EmployeeNumber)).ToList()

      Return Employees.Select(Function(employee) CastToSummarizedMainDetailsFromEmployee(employee) _
                                                       ).ToList()

    End Function

    Public Function GetArchivedEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) Implements Interfaces.HR.IHR.GetArchivedEmployeesViewByUnitID

      ' The Archived filter is applied before the intersection, so only archived terminated
      ' employees can match.
      Dim ArchivedEmployeesUnderUser As List(Of Entities.Employee) = GetTerminatedEmployeesByUserID(ClusterCode, PropertyCode, UserID, True).Where(Function(employee) employee.Archived = True).ToList()
      ' True is passed here where the other by-unit methods pass Nothing.
      Dim EmployeesUnderUnit As IQueryable(Of Entities.Employee) = GetEmployeesByUnitID(ClusterCode, PropertyCode, UnitID, True, True).ToList().AsQueryable()
      Dim Employees As List(Of Entities.Employee) = EmployeesUnderUnit.Where(Function(E) E.EmployeeStateCode = "T" _
                                                  AndAlso ArchivedEmployeesUnderUser.Any(Function(x) x.EmployeeNumber = E.EmployeeNumber)).ToList()

      Return Employees.Select(Function(employee) CastToSummarizedMainDetailsFromEmployee(employee) _
                                                       ).ToList()

    End Function

    Public Function IsEmployeeBlocked(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String) As Boolean Implements Interfaces.HR.IHR.IsEmployeeBlocked
      ' The result depends only on the ST manager's EmployeeIsBlocked for this cluster, property
      ' and employee number.
      Dim blocked As Boolean = GetST().EmployeeIsBlocked(ClusterCode, PropertyCode, EmployeeNumber)
      Return blocked
    End Function

#End Region

  End Class

End Namespace
