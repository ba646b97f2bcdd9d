' Builds lists of employee view objects by loading employees through other HR methods, filtering
' them, and wrapping each one in a BasicDetails or SummarizedMainDetails view. The unit-based
' methods intersect two lists: the employees of a unit and the employees returned for the user.
' They match the two on EmployeeNumber and keep only one EmployeeStateCode. Each method builds its
' result with ToList and keeps no state between calls.
Imports System.Collections.Generic
Imports System.Linq
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Core

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

#Region "Methods"

#Region "Views"

#Region "EmployeeView"

    Public Function GetArchivedEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Views.HR.EmployeeProfile.BasicDetails) Implements Interfaces.HR.IHR.GetArchivedEmployeesBasicView
        Dim Employees = GetTerminatedEmployeesByUserID(ClusterCode, PropertyCode, UserID, True)
        ' Keeps only employees whose Archived flag is True, even though the loading call already
        ' receives True as its last argument.
        Dim _Employees = (From Employee In Employees Where Employee.Archived = True).AsEnumerable
        Return (From Employee In _Employees Select New Views.HR.EmployeeProfile.BasicDetails(Employee)).ToList
    End Function

    Public Function GetCurrentEmployeesBasicViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Views.HR.EmployeeProfile.BasicDetails) Implements Interfaces.HR.IHR.GetCurrentEmployeesBasicViewByUnitID
        ' ToList loads the user's list once, so the inner Any below scans memory instead of
        ' repeating the query for each unit employee.
        Dim CurrentEmployees = GetCurrentEmployeesByUserID(ClusterCode, PropertyCode, UserID).ToList
        Dim Employees = GetEmployeesByUnitID(ClusterCode, PropertyCode, UnitID, False, True).ToList.AsQueryable
        ' Keeps a unit employee only if its state code is "C" and its EmployeeNumber is in the
        ' user's list. For example, a unit holding 101 (C), 102 (C) and 103 (T), with a user list
        ' of 102 and 103, yields only 102. Each Any is a linear scan, so the cost grows with the
        ' unit size times the user-list size.
        Dim _Employees = (From E In Employees Where E.EmployeeStateCode = "C" AndAlso (From x In CurrentEmployees Where x.EmployeeNumber = E.EmployeeNumber).Any).AsEnumerable
        Return (From Employee In _Employees Select New Views.HR.EmployeeProfile.BasicDetails(Employee)).ToList
    End Function

    Public Function GetTerminatedEmployeesBasicViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Views.HR.EmployeeProfile.BasicDetails) Implements Interfaces.HR.IHR.GetTerminatedEmployeesBasicViewByUnitID
        Dim TerminatedEmployees = GetTerminatedEmployeesByUserID(ClusterCode, PropertyCode, UserID, False).ToList
        Dim Employees = GetEmployeesByUnitID(ClusterCode, PropertyCode, UnitID, False, True).ToList.AsQueryable
        ' Same intersection as the current-employee variant, but the state code must be "T". In
        ' the example above, only 103 would be kept.
        Dim _Employees = (From E In Employees Where E.EmployeeStateCode = "T" AndAlso (From x In TerminatedEmployees Where x.EmployeeNumber = E.EmployeeNumber).Any).AsEnumerable
        Return (From Employee In _Employees Select New Views.HR.EmployeeProfile.BasicDetails(Employee)).ToList
    End Function

    Public Function GetArchivedEmployeesBasicViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Views.HR.EmployeeProfile.BasicDetails) Implements Interfaces.HR.IHR.GetArchivedEmployeesBasicViewByUnitID
        Dim TerminatedEmployees = GetTerminatedEmployeesByUserID(ClusterCode, PropertyCode, UserID, True).ToList
        ' Differs from the terminated-by-unit method only in the True flags passed here and on the
        ' line above. The state-code filter is unchanged.
        Dim Employees = GetEmployeesByUnitID(ClusterCode, PropertyCode, UnitID, True, True).ToList.AsQueryable
        Dim _Employees = (From E In Employees Where E.EmployeeStateCode = "T" AndAlso (From x In TerminatedEmployees Where x.EmployeeNumber = E.EmployeeNumber).Any).AsEnumerable
        Return (From Employee In _Employees Select New Views.HR.EmployeeProfile.BasicDetails(Employee)).ToList
    End Function

    Public Function GetCurrentEmployeesView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Views.HR.EmployeeProfile.SummarizedMainDetails) Implements Interfaces.HR.IHR.GetCurrentEmployeesView
        ' No unit or state filter is applied; every employee returned for the user is projected.
        Dim Employees = GetCurrentEmployeesByUserID(ClusterCode, PropertyCode, UserID).AsEnumerable
        Return (From Employee In Employees Select New Views.HR.EmployeeProfile.SummarizedMainDetails(Employee)).ToList
    End Function

    Public Function GetTerminatedEmployeesView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Views.HR.EmployeeProfile.SummarizedMainDetails) Implements Interfaces.HR.IHR.GetTerminatedEmployeesView
        ' Passes False as the last argument, which is where the archived variant above passes
        ' True.
        Dim Employees = GetTerminatedEmployeesByUserID(ClusterCode, PropertyCode, UserID, False).AsEnumerable
        Return (From Employee In Employees Select New Views.HR.EmployeeProfile.SummarizedMainDetails(Employee)).ToList
    End Function

#End Region

#End Region

#End Region

End Class

#Region "HR -- Extension Methods"

#End Region

#Region "Integration -- qHR -- Extension Methods"

#End Region

End Namespace
