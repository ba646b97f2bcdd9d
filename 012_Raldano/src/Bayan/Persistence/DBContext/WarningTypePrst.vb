' Gives the warning type persistence the WarningTypes set from the Bayan context, and finds a
' stored row whose cluster, property and warning type codes all equal the given entity's. The
' delete, insert and update checks do nothing.
Imports System.Linq
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
Public Class WarningTypePrst
    Inherits PersistenceBase(Of WarningType)

    Public Sub New(pmCxt As System.Data.Entity.DbContext)
        DataContext = pmCxt
    End Sub


    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of WarningType)
        Get
            ' The cast fails unless the constructor received a BayanEntities context.
            Return DirectCast(DataContext, BayanEntities).WarningTypes
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(ByVal Entity As WarningType) As WarningType

        ' All three codes must match; First throws when no row matches.
        Return EntitySet.DefaultIfEmpty().First(Function(X) (X.ClusterCode = Entity.ClusterCode And X.PropertyCode = Entity.PropertyCode And X.WarningTypeCode = Entity.WarningTypeCode))

    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As WarningType)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As WarningType)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As WarningType)

    End Sub
End Class
End Namespace
