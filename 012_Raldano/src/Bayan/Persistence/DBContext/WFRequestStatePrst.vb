' Gives the shared persistence base its query source and match rule for workflow request states,
' reading them through the Bayan entity context it is constructed with.
Option Infer On
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core

Namespace Bayan.Persistence.DBContext

Public Class WFRequestStatePrst
Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of WFRequestState)

Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
  Me.DataContext = pmCxt
End Sub

Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of WFRequestState)
Get
    ' The context given to the constructor must be a BayanEntities instance, or this cast throws.
    Return DirectCast(Me.DataContext, Entityframework.BayanEntities).WFRequestStates
End Get
End Property

Protected Overrides Function FindMatchedEntity(ByVal Entity As WFRequestState) As WFRequestState
' Matches on the ClusterCode and RequestStateCode pair; First throws when no row matches.
Dim tmResult = (From X In Me.EntitySet.DefaultIfEmpty
    Where X.ClusterCode=Entity.ClusterCode AndAlso X.RequestStateCode=Entity.RequestStateCode).First
Return tmResult
End Function

''' <summary>
''' These three overrides are empty, so no checks run before delete, insert or update.
''' </summary>
Protected Overrides Sub ValidateDelete(ByRef Entity As WFRequestState)
End Sub

Protected Overrides Sub ValidateInsert(ByRef Entity As WFRequestState)
End Sub

Protected Overrides Sub ValidateUpdate(ByRef Entity As WFRequestState)
End Sub

End Class
End Namespace
