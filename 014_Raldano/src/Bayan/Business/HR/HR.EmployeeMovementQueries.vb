' Checks whether an HR transaction may be recorded for an employee, and reads that employee's
' movement history to find the current admin unit, occupation, grade, basic salary and contract
' marital state. Movement queries are built up as IQueryable filters: first all movements, then
' cluster and property, then employee number. Later ordering and filtering therefore run as one
' query, executed only at ToList, FirstOrDefault or SingleOrDefault. Each "last" lookup takes the
' movement whose matching detail has the latest StartDate, and falls back to the employee record
' when no such movement exists. Validation tests the property's HR block against the caller's
' flags, then the employee's own block, and the dated variant also requires the date to lie within
' the employee's work interval.
Imports Raldano.Bayan.Base
Imports Raldano.Core.Helper
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Core.Framework.Persistence.Context
Imports Raldano.Bayan.Persistence
Imports Raldano.Core.Framework.Business.ComponentModel
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.SystemViews
Imports Raldano.Bayan.Entities.Extensions.SystemViews.Rights
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Structure
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Transactions
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Tables
Imports Raldano.Bayan.Interfaces.ST

Namespace Bayan.Business.HR
  Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

#Region "Utilities Functions"

#Region "Employee Work Interval Validation"
    ''' <summary>
    ''' Returns False when there is no employee. Otherwise the date must be on or after StartDate
    ''' and, only when TerminationDate is set, on or before it; both bounds are inclusive. For
    ''' example, with a termination date set, a transaction on that day passes and one on the
    ''' following day fails. With no termination date, any date from StartDate on passes.
    ''' </summary>
    Public Function TransactionwithinEmployeeWorkInterval(Employee As Employee, ByVal TransactionDate As Date) As Boolean Implements IHR.TransactionwithinEmployeeWorkInterval
      If Employee Is Nothing Then Return False
      Return (TransactionDate >= Employee.StartDate AndAlso (Employee.TerminationDate Is Nothing OrElse TransactionDate <= Employee.TerminationDate))
    End Function

    ''' <summary>
    ''' The block checks run before the date check, so a blocked property or employee throws its own
    ''' exception first. An employee that GetEmployee does not find fails the interval test and
    ''' throws TransactionOutsideEmployeeworkInterval.
    ''' </summary>
    Private Sub ValidateEmployeeHRTransactionByDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TransactionDate As Date, ByVal UserID As Integer)
      ValidateEmployeeHRTransaction(ClusterCode, PropertyCode, EmployeeNumber, UserID)
      Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
      If Not TransactionwithinEmployeeWorkInterval(Employee, TransactionDate) Then Throw New TransactionOutsideEmployeeworkInterval
    End Sub
#End Region

#Region "Employee HR Transaction Validation"
    ''' <summary>
    ''' Resolves permissions from the logged-in employee's own property and number, evaluated
    ''' against the target PropertyCode, rather than from a user ID.
    ''' </summary>
    Private Sub ValidateEmployeeHRTransaction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String)
      Dim Property1 As [Property] = GetST().GetProperty(ClusterCode, PropertyCode)
      Dim UserFlags As UserFlags = GetST().GetEmployeeFlags(ClusterCode, LoginEmployeePropertyCode, LoginEmployeeNumber, PropertyCode)
      ' A property with HR blocked is passed only when the flags grant CanBlockHumanResources. The
      ' employee block check that follows is applied whatever the flags are.
      If Property1.HRBlocked And Not UserFlags.CanBlockHumanResources Then Throw New HumanResourcesIsBlockedException()
      If GetST().EmployeeIsBlocked(ClusterCode, PropertyCode, EmployeeNumber) Then Throw New EmployeeIsBlockedException()
    End Sub
    ''' <summary>
    ''' Performs the same two checks as the login-employee overload, but takes the flags from
    ''' GetUserFlags for the user ID.
    ''' </summary>
    Private Sub ValidateEmployeeHRTransaction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal UserID As Integer)
      Dim Property1 As [Property] = GetST().GetProperty(ClusterCode, PropertyCode)
      Dim UserFlags As UserFlags = GetST().GetUserFlags(ClusterCode, PropertyCode, UserID)
      If Property1.HRBlocked And Not UserFlags.CanBlockHumanResources Then Throw New HumanResourcesIsBlockedException()
      If GetST().EmployeeIsBlocked(ClusterCode, PropertyCode, EmployeeNumber) Then Throw New EmployeeIsBlockedException()
    End Sub
#End Region

#Region "Get Employee Data Component Functions"

#Region "Get Employee Movements Functions"
    ''' <summary>
    ''' Returns an unexecuted query, so callers can add further conditions that are still applied as
    ''' part of the same query.
    ''' </summary>
    Public Function GetEmployeeMovementsByPropertyCode(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmployeeMovement) Implements IHR.GetEmployeeMovementsByPropertyCode
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = (New EmployeeMovementPrst(DataContext)).GetAll()
      Return EmployeeMovements.Where(Function(Movement) Movement.ClusterCode = ClusterCode AndAlso Movement.PropertyCode = PropertyCode)
    End Function
    ''' <summary>
    ''' Narrows the cluster and property query by employee number, so all three conditions reach the
    ''' data source together.
    ''' </summary>
    Public Function GetEmployeeMovements(ByVal ClusterCode As String, ByVal PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeMovement) Implements IHR.GetEmployeeMovements
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetEmployeeMovementsByPropertyCode(ClusterCode, PropertyCode)
      Return EmployeeMovements.Where(Function(EM) EM.EmployeeNumber = EmployeeNumber)
    End Function
    ''' <summary>
    ''' No filter is applied here, so every movement of the employee is projected, including those
    ''' that carry no increase detail.
    ''' </summary>
    Public Function GetEmployeeMovementIncreases(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeMovementIncreas) Implements IHR.GetEmployeeMovementIncreases
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetEmployeeMovements(ClusterCode, PropertyCode, EmployeeNumber)
      Return EmployeeMovements.Select(Function(Movement) Movement.EmployeeMovementIncreas)
    End Function
    ''' <summary>
    ''' ToList executes the query first, so View.GetMovement's mapping runs in memory over the
    ''' loaded movements rather than inside the query.
    ''' </summary>
    Public Function GetEmployeeMovementsView(ByVal ClusterCode As String, ByVal PropertyCode As String, EmployeeNumber As String) As List(Of Movement) Implements IHR.GetEmployeeMovementsView
      Return GetEmployeeMovements(ClusterCode, PropertyCode, EmployeeNumber).ToList().Select(View.GetMovement(ClusterCode)).ToList()
    End Function

    ''' <summary>
    ''' SingleOrDefault returns Nothing when no movement matches the cluster and MovementID, and
    ''' throws if more than one matches.
    ''' </summary>
    Public Function GetEmployeeMovement(ByVal ClusterCode As String, ByVal MovementID As Integer) As EmployeeMovement Implements IHR.GetEmployeeMovement
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = (New EmployeeMovementPrst(DataContext)).GetAll()
      Return EmployeeMovements.Where(Function(M) M.ClusterCode = ClusterCode AndAlso M.MovementID = MovementID).SingleOrDefault()
    End Function


    ''' <summary>
    ''' Like GetEmployeeMovementsView, this materializes the filtered movements before mapping them
    ''' with View.GetMovement for the cluster.
    ''' </summary>
    Public Function GetEmployeeMovementsViewByMovementTypeID(ByVal ClusterCode As String, ByVal PropertyCode As String, EmployeeNumber As String, ByVal MovementTypeID As Integer) As List(Of Movement) Implements IHR.GetEmployeeMovementsViewByMovementTypeID
      Return GetEmployeeMovementsByMovementTypeID(ClusterCode, PropertyCode, EmployeeNumber, MovementTypeID).ToList().Select(View.GetMovement(ClusterCode)).ToList()
    End Function

    ''' <summary>
    ''' Only movements that have a unit detail are considered, ordered by that detail's StartDate.
    ''' For example, if two unit movements start on an earlier and a later date, the later one's
    ''' NewAdminUnit is returned. If there are none, the result comes from the employee's
    ''' UnitOccupation.
    ''' </summary>
    Public Function GetLastEmployeeAdminUnit(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As AdminUnit Implements IHR.GetLastEmployeeAdminUnit
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetEmployeeMovements(ClusterCode, Propertycode, EmployeeNumber)
      Dim EmployeeLastAdminUnitMovement As EmployeeMovement = EmployeeMovements.Where(Function(Movement) Movement.EmployeeMovementUnit IsNot Nothing).OrderByDescending(Function(Movement) Movement.EmployeeMovementUnit.StartDate).FirstOrDefault()
      If EmployeeLastAdminUnitMovement IsNot Nothing Then Return EmployeeLastAdminUnitMovement.EmployeeMovementUnit.NewAdminUnit
      Dim Employee As Employee = GetEmployee(ClusterCode, Propertycode, EmployeeNumber)
      Return Employee.UnitOccupation.AdminUnit
    End Function

    ''' <summary>
    ''' Same pattern as the admin unit lookup, keyed on the occupation detail's StartDate. The
    ''' fallback reads Occupation from the employee's UnitOccupation.
    ''' </summary>
    Public Function GetLastEmployeeOccupation(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As Occupation Implements IHR.GetLastEmployeeOccupation
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetEmployeeMovements(ClusterCode, Propertycode, EmployeeNumber)
      Dim EmployeeLastOccupationMovement As EmployeeMovement = EmployeeMovements.Where(Function(Movement) Movement.EmployeeMovementOccupation IsNot Nothing).OrderByDescending(Function(Movement) Movement.EmployeeMovementOccupation.StartDate).FirstOrDefault()
      If EmployeeLastOccupationMovement IsNot Nothing Then Return EmployeeLastOccupationMovement.EmployeeMovementOccupation.NewOccupation
      Dim Employee As Employee = GetEmployee(ClusterCode, Propertycode, EmployeeNumber)
      Return Employee.UnitOccupation.Occupation
    End Function

    ''' <summary>
    ''' The latest grade movement supplies NewGrade. The fallback reads the grade from the
    ''' employee's OccupationGrade rather than UnitOccupation.
    ''' </summary>
    Public Function GetLastEmployeeGrade(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As Grade Implements IHR.GetLastEmployeeGrade
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetEmployeeMovements(ClusterCode, Propertycode, EmployeeNumber)
      Dim EmployeeLastGradeMovement As EmployeeMovement = EmployeeMovements.Where(Function(Movement) Movement.EmployeeMovementGrade IsNot Nothing).OrderByDescending(Function(Movement) Movement.EmployeeMovementGrade.StartDate).FirstOrDefault()
      If EmployeeLastGradeMovement IsNot Nothing Then Return EmployeeLastGradeMovement.EmployeeMovementGrade.NewGrade
      Dim Employee As Employee = GetEmployee(ClusterCode, Propertycode, EmployeeNumber)
      Return Employee.OccupationGrade.Grade
    End Function

    ''' <summary>
    ''' Salary comes from the increase detail with the latest StartDate. No comparison is made with
    ''' the current date, so the latest recorded increase wins whatever its date. Without any
    ''' increase, CurrentBasicSalary is returned.
    ''' </summary>
    Public Function GetLastEmployeeSalary(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As Decimal Implements IHR.GetLastEmployeeSalary
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetEmployeeMovements(ClusterCode, Propertycode, EmployeeNumber)
      Dim EmployeeLastSalaryMovement As EmployeeMovement = EmployeeMovements.Where(Function(Movement) Movement.EmployeeMovementIncreas IsNot Nothing).OrderByDescending(Function(Movement) Movement.EmployeeMovementIncreas.StartDate).FirstOrDefault()
      If EmployeeLastSalaryMovement IsNot Nothing Then Return EmployeeLastSalaryMovement.EmployeeMovementIncreas.NewBasicSalary
      Dim Employee As Employee = GetEmployee(ClusterCode, Propertycode, EmployeeNumber)
      Return Employee.CurrentBasicSalary
    End Function

    ''' <summary>
    ''' The latest contract marital state movement supplies NewContractMaritalState; otherwise the
    ''' employee's MaritalState is returned.
    ''' </summary>
    Public Function GetLastEmployeeContractMaritalState(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As Entities.MaritalState Implements IHR.GetLastEmployeeContractMaritalState
      Dim EmployeeMovements As IQueryable(Of EmployeeMovement) = GetEmployeeMovements(ClusterCode, Propertycode, EmployeeNumber)
      Dim EmployeeLastMaritalStateMovement As EmployeeMovement = EmployeeMovements.Where(Function(Movement) Movement.EmployeeMovementContractMaritalState IsNot Nothing).OrderByDescending(Function(Movement) Movement.EmployeeMovementContractMaritalState.StartDate).FirstOrDefault()
      If EmployeeLastMaritalStateMovement IsNot Nothing Then Return EmployeeLastMaritalStateMovement.EmployeeMovementContractMaritalState.NewContractMaritalState
      Dim Employee As Employee = GetEmployee(ClusterCode, Propertycode, EmployeeNumber)
      Return Employee.MaritalState
    End Function

#End Region

#End Region

#End Region

  End Class
End Namespace
