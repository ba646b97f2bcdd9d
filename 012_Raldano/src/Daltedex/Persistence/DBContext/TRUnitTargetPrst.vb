Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for TRUnitTarget records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class TRUnitTargetPrst
    Inherits PersistenceBase(Of TRUnitTarget)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of TRUnitTarget)
        Get
            Return DataContext.Set(Of TRUnitTarget)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, UnitID and TargetYear all equal the
    ''' given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As TRUnitTarget) As TRUnitTarget
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.UnitID = Entity.UnitID AndAlso
                                                               X.TargetYear = Entity.TargetYear)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As TRUnitTarget)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TRUnitTarget)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TRUnitTarget)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
