' Answers a timekeeping approval question and supplies lookup lists for the ITK interface, with
' each method building a query on a persistence object created over the shared DataContext. The
' approval check runs immediately through Any, while the list methods return deferred, name-sorted
' IQueryable results.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.TK
Imports System.Linq.Expressions
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Framework.Extensions
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence
Imports Raldano.Core.Framework.Util
Imports System.ServiceModel
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Interfaces
Namespace Daltedex.Business.TK
Partial Public Class TK
    Inherits BusinessManagerBase
    Implements ITK

    Public Function IFTKRecordApprovedInDailySheet(TKRecordEntity As TKRecord) As Boolean Implements ITK.IFTKRecordApprovedInDailySheet
        ' True when any daily-sheet row for the same cluster, property, employee and calendar day
        ' is either approved (approver set, Approved true, ApprovedOn present) or posted.
        ' Comparing against StartDate.Date ignores the time of day, so a record starting late in
        ' the evening still matches that day's sheet.
        Return New TKDailySheetPrst(DataContext).GetAll().Where(
                                            Function(i) i.ClusterCode = TKRecordEntity.ClusterCode AndAlso
                                                i.PropertyCode = TKRecordEntity.PropertyCode AndAlso
                                                 i.TKDate = TKRecordEntity.StartDate.Date AndAlso
                                                      i.EmployeeNumber = TKRecordEntity.EmployeeNumber).Where(
                                         Function(i) (i.ApprovedBy IsNot Nothing And i.Approved = True AndAlso i.ApprovedOn.HasValue) Or (i.Posted = True)).Any()

    End Function
    Public Function GetEmployees(ClusterCode As String, PropertyCode As String) As System.Linq.IQueryable(Of Raldano.Daltedex.Entities.Extensions.AnonymousTypes.EmployeesView) Implements ITK.GetEmployees
        ' Only employee number and full name are projected, and nothing runs until the caller
        ' enumerates the query.
        Return New EmployeePrst(DataContext).GetAll().Where(Function(i) i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode).OrderBy(Function(i) i.EmployeeFullName).Select(Function(i) New Raldano.Daltedex.Entities.Extensions.AnonymousTypes.EmployeesView With {.EmployeeNumber = i.EmployeeNumber, .EmployeeFullName = i.EmployeeFullName})
    End Function
    Public Function GetTKTransTypes() As System.Linq.IQueryable(Of TKTransType) Implements ITK.GetTKTransTypes
        ' The identity Select leaves each row unchanged after sorting.
        Return New TKTransTypePrst(DataContext).GetAll().OrderBy(Function(i) i.TransTypeName).Select(Function(i) i)
    End Function
    Public Function GetVacationTypes() As System.Linq.IQueryable(Of VacationType) Implements ITK.GetVacationTypes
        Return New VacationTypePrst(DataContext).GetAll().OrderBy(Function(i) i.VacationTypeName).Select(Function(i) i)
    End Function
End Class
End Namespace
