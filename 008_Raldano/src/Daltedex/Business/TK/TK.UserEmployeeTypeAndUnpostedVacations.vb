' Builds queries over the timekeeping persistence objects, which share the class's DataContext.
' One query finds user employee type rows for a cluster, property and user. The other counts
' unposted daily sheet entries that carry a vacation type, per employee and vacation type.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes
Imports System.Collections.Generic
Imports System.Runtime.CompilerServices

Namespace Daltedex.Business.TK
Partial Public Class TK
    Inherits Base.BusinessManagerBase
    Implements Interfaces.TK.ITK

#Region "Private Methods"

    ''' <summary>
    ''' Returns a deferred query that matches rows only when cluster code, property code and user ID
    ''' are all equal, so callers can compose it further before it runs.
    ''' </summary>
    Private Function GetUserEmployeeType(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                           ByVal UserID As Int32) As IQueryable(Of UserEmployeeType)

        Dim UserEmpTypQuery = (New Persistence.DBContext.UserEmployeeTypePrst(DataContext)).GetAll

        Return From i In UserEmpTypQuery
               Where i.ClusterCode = ClusterCode AndAlso _
                     i.PropertyCode = PropertyCode AndAlso _
                     i.UserID = UserID

    End Function

#End Region

    Public Function GetNotPostedVacationCountsInTKDailySheet(ByVal ClusterCode As String, PropertyCode As String, employees As List(Of String)) As List(Of EmployeeCurrentBalcancesView) Implements Interfaces.TK.ITK.GetNotPostedVacationCountsInTKDailySheet

        ' Keeps rows only for the listed employees and only when the vacation type code is
        ' non-empty and the row is not posted; an empty employee list yields no rows.
        Dim TKDailySheetQuery = (New Persistence.DBContext.TKDailySheetPrst(DataContext)).GetAll().Where(Function(i) i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode _
                                                                                                AndAlso employees.Contains(i.EmployeeNumber) _
                                                                                                AndAlso Not String.IsNullOrEmpty(i.VacationTypeCode) AndAlso Not (i.Posted))


        ' Groups by employee and vacation type and counts the rows. For example, three unposted
        ' type A rows and one type B row for one employee give two views with balances 3 and 1.
        ' Employees with no matching rows get no entry.
        Dim res = TKDailySheetQuery.GroupBy(Function(i) New With {Key .EmployeeNumber = i.EmployeeNumber, Key .VacationTypeCode = i.VacationTypeCode}, _
                                            Function(g, group) New With {.EmployeeNumber = g.EmployeeNumber, _
                                                                         .VacationTypeCode = g.VacationTypeCode, _
                                                                         .Group = group}).Select(Function(it) New EmployeeCurrentBalcancesView With {.EmployeeNumber = it.EmployeeNumber, _
                                                                                                                                                        .VacationTypeCode = it.VacationTypeCode, _
                                                                                                                                                        .BalanceValue = it.Group.Count}).ToList()

        ' ToList has already run the query, so the caller receives a materialized list.
        Return res

    End Function


End Class
End Namespace
