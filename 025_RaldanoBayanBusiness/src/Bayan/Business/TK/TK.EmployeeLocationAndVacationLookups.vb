' The Bayan TK's own helpers that its other Bayan files call, following the Daltedex TK's
' helpers of the same names in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects
Imports System.Runtime
Imports System.Diagnostics
Imports System.Globalization
Imports System.Linq.Expressions
Imports System.IO

Namespace Bayan.Business.TK

    Partial Public Class TK

    ''' <summary>
    ''' Get Employee by TK Number
    ''' </summary>
    Public Function GetEmployeeByTKNumber(ClusterCode As String, TKNumber As String) As Employee

        Dim EmployeePrst As Core.Framework.Persistence.IPersistence(Of Employee) = New EmployeePrst(DataContext)
        Dim AllEmployees As IQueryable(Of Employee) = EmployeePrst.GetAll()

        ' An employee matches when either of his two TK numbers equals TKNumber within the
        ' cluster. So one number can find one employee through TKNumber and another through
        ' TKNumber2.
        Dim FilteredEmployees =
                From employee In AllEmployees
                Where employee.ClusterCode = ClusterCode _
                    And (employee.TKNumber = TKNumber _
                    Or employee.TKNumber2 = TKNumber)

        ' Count and SingleOrDefault each run their own store query. Counting first means two
        ' matches raise the named exception instead of SingleOrDefault's
        ' InvalidOperationException; for example, one employee with TKNumber "7" and another with
        ' TKNumber2 "7".
        If (FilteredEmployees.Count > 1) Then

            Throw New MulipleEmployeesWithSameTKNumberException(TKNumber)

        End If

        ' No match returns Nothing, and exactly one match returns that employee.
        Return FilteredEmployees.SingleOrDefault()

    End Function
    Private Function GetLocationProperties(ClusterCode As String, LocationID As Integer) As List(Of TKLocationProperty)

        Dim Location As TKLocation = GetST().GetTKLocation(ClusterCode, LocationID)

        ' If the ST lookup finds no location, this throws EntityNotExistException named after the
        ' TKLocation type instead of returning an empty list.
        If (Location Is Nothing) Then
            Throw New EntityNotExistException(New AnonymousTypes.EntityType(GetType(TKLocation).Name).EntityName())
        End If

        Return Location.TKLocationProperties.ToList

    End Function
    'Get all employees on leave during the specified date
    Private Function GetRegularVacationsByDate(ClusterCode As String, PropertyCode As String, TargetDate As Date) As IQueryable(Of EmployeeVacation)

        Dim EmployeeVacationPrst As Core.Framework.Persistence.IPersistence(Of EmployeeVacation) = New EmployeeVacationPrst(DataContext)
        Dim Vacations As IQueryable(Of EmployeeVacation) = EmployeeVacationPrst.GetAll()

        ' Keeps non-credit vacations with AdjustmentFlag "N" whose StartDate to EndDate range
        ' holds TargetDate, both ends inclusive. A 1–5 March vacation matches on 1, 3 and 5 March.
        ' The result is a deferred query.
        Return Vacations.Where(
                Function(Vacation) Vacation.ClusterCode = ClusterCode _
                    AndAlso Vacation.PropertyCode = PropertyCode _
                    AndAlso Vacation.Credit = False _
                    AndAlso Vacation.AdjustmentFlag = "N" _
                    AndAlso (Vacation.StartDate <= TargetDate) _
                    And (Vacation.EndDate >= TargetDate)
            )

    End Function

    End Class

End Namespace
