' Gives persistence for MovementReason records through the shared PersistenceBase, reading them
' from the DaltedexEntities MovementReasons set and matching stored records by cluster and reason
' code.
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Daltedex.Persistence.DBContext
Public Class MovementReasonPrst
    Inherits PersistenceBase(Of MovementReason)


    Public Sub New(pmCxt As System.Data.Entity.DbContext)

        ' Kept in the base class's DataContext, which EntitySet later casts to DaltedexEntities.
        DataContext = pmCxt

    End Sub

    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of MovementReason)
        Get
            ' The context passed to New must be a DaltedexEntities, or this cast throws
            ' InvalidCastException.
            Return DirectCast(DataContext, DaltedexEntities).MovementReasons
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(Entity As MovementReason) As MovementReason
        ' A stored record counts as the same reason only when both ClusterCode and
        ' MovementReasonCode equal those of the given entity.
        Return EntitySet.DefaultIfEmpty().First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.MovementReasonCode = Entity.MovementReasonCode)
    End Function

    ''' <summary>
    ''' These validation overrides have no body, so they add no MovementReason-specific checks.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As MovementReason)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MovementReason)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MovementReason)
    End Sub
End Class
End Namespace
