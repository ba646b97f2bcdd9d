Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for AdminUnitLevel records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class AdminUnitLevelPrst
    Inherits PersistenceBase(Of AdminUnitLevel)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of AdminUnitLevel)
        Get
            Return DataContext.Set(Of AdminUnitLevel)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and LevelNumber all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As AdminUnitLevel) As AdminUnitLevel
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.LevelNumber = Entity.LevelNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As AdminUnitLevel)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As AdminUnitLevel)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As AdminUnitLevel)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
