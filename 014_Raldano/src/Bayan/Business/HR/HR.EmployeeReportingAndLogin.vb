Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.Views.Setup
Imports Raldano.MSSQL.Core
Imports System.Transactions
Imports Raldano.Bayan.Interfaces.HR
Imports System.Data.Entity
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities.Extensions.Business

Namespace Bayan.Business.HR

  Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR


    ''' <summary>
    ''' Collects the unit IDs to match, then returns a deferred query that runs only when
    ''' enumerated. Archived employees are dropped unless IncludeArchived is True.
    ''' </summary>
    Public Function GetEmployeesByUnitID(ClusterCode As String, PropertyCode As String, UnitID As Integer, IncludeArchived As Boolean, IncludeChildrenAdminUnitEmployees As Boolean) As IQueryable(Of Entities.Employee) Implements IHR.GetEmployeesByUnitID
      Dim Unit As AdminUnit
      Dim ChildAdminUnitsIDs As List(Of Integer)
      Unit = GetST().GetAdminUnit(ClusterCode, PropertyCode, UnitID)
      ChildAdminUnitsIDs = New List(Of Integer)
      ' When requested, the list is replaced by the IDs of the unit's children; otherwise it stays
      ' empty.
      If IncludeChildrenAdminUnitEmployees = True Then ChildAdminUnitsIDs = GetST().GetChildAdminUnits(Unit).Select(Function(U) U.UnitID).ToList()

      ' The unit itself is added last, so it always matches, e.g. unit 3 with children 5 and 7
      ' matches units 5, 7 and 3.
      ChildAdminUnitsIDs.Add(UnitID)

      Dim Prst As New EmployeePrst(DataContext)
      Return Prst.GetAll.Where(Function(E) E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode And ChildAdminUnitsIDs.Any(Function(X) X = E.UnitID) AndAlso (IncludeArchived = True Or E.Archived = False))

    End Function


    ''' <summary>
    ''' Finds the employee's unit occupation and returns current employees of ClusterCode holding
    ''' its parent occupation in its parent unit, cluster and property.
    ''' </summary>
    Public Function GetEmployeeReportingTo(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Employee) Implements IHR.GetEmployeeReportingTo
      Dim Result As IQueryable(Of Employee)
      Dim EmployeeUnitOccupation As UnitOccupation

      Dim Employee As Employee = Me.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
      ' An unknown employee gives an empty queryable rather than Nothing.
      If Employee Is Nothing Then Return (New List(Of Employee)).AsQueryable

      EmployeeUnitOccupation = Me.GetST().GetUnitOccupation(Employee.ClusterCode, Employee.PropertyCode, Employee.UnitID, Employee.OccupationCode)

      ' A missing occupation gives an empty result too. Otherwise the Active and ParentUnitID
      ' checks sit inside the filter, so an inactive occupation, one without a parent unit, or a
      ' parent outside ClusterCode matches no one.
      If EmployeeUnitOccupation Is Nothing Then : Result = (New List(Of Employee)).AsQueryable

      Else
        'Return All Employees with Occupation ParentUnitOccupation And ParentUnitID (In Property or Special Department)
        Result = Me.GetCurrentEmployeesByClusterCode(ClusterCode).Where(Function(E) EmployeeUnitOccupation.Active = True _
                                                                                AndAlso EmployeeUnitOccupation.ParentUnitID IsNot Nothing _
                                                                                AndAlso E.ClusterCode = EmployeeUnitOccupation.ParentClusterCode _
                                                                                AndAlso E.PropertyCode = EmployeeUnitOccupation.ParentPropertyCode _
                                                                                AndAlso E.OccupationCode = EmployeeUnitOccupation.ParentOccupationCode _
                                                                                AndAlso E.UnitID = EmployeeUnitOccupation.ParentUnitID)

      End If

      Return Result

    End Function

    ''' <summary>
    ''' Grants login only when the supplied password equals the stored one, is not empty and the
    ''' employee is not archived, so an empty password is refused even when the stored one is empty.
    ''' </summary>
    Public Function EmployeeCanLogin(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, LoginPassword As String) As Boolean Implements IHR.EmployeeCanLogin
      Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
      If Employee Is Nothing Then Return False

      If Employee.LoginPassword = LoginPassword _
        And LoginPassword <> "" _
        And Employee.Archived = False Then
        Return True
      End If

      Return False
    End Function

    ''' <summary>
    ''' AdminUnits is assigned only when a match exists; on False the caller's list is left as
    ''' passed in.
    ''' </summary>
    Public Function EmployeeIsUnitHead(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, ByRef AdminUnits As List(Of Organization.AdminUnit.BasicDetails)) As Boolean Implements IHR.EmployeeIsUnitHead
      Dim AllAdminUnits, AdminUnitsResult As IQueryable(Of AdminUnit)

      AllAdminUnits = GetST().GetAdminUnits(ClusterCode, PropertyCode)


      ' The empty check keeps a blank EmployeeNumber from matching units with no head recorded.
      AdminUnitsResult = AllAdminUnits.Where(Function(Unit) Not String.IsNullOrEmpty(Unit.UnitHeadNumber) _
                                                  AndAlso Unit.UnitHeadNumber = EmployeeNumber)


      If AdminUnitsResult.Count > 0 Then
        ' Count runs one query and this line runs a second; projection to BasicDetails happens in
        ' memory after AsEnumerable.
        AdminUnits = AdminUnitsResult.AsEnumerable.Select(Function(A) A.Project(Of Organization.AdminUnit.BasicDetails)).ToList()
        Return True
      Else : Return False
      End If

    End Function

    ''' <summary>
    ''' The user is resolved in the login property, which may differ from PropertyCode; employees
    ''' that user ID yields in the target property are kept when their state code is "R".
    ''' </summary>
    Public Function GetRecruitedEmployeesView(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String) As List(Of EmployeeProfile.SummarizedMainDetails) Implements IHR.GetRecruitedEmployeesView

      Dim User As User = GetST().GetUserByEmployeeNumber(ClusterCode, LoginPropertyCode, LoginEmployeeNumber)
      Dim Employees = Me.GetEmployeesByUserID(ClusterCode, PropertyCode, User.UserID, False).Where(Function(E) E.EmployeeStateCode = "R").AsEnumerable.Select(Function(E) E.Project(Of EmployeeProfile.SummarizedMainDetails)).AsEnumerable()

      Return Employees.ToList()

    End Function

  End Class

End Namespace
