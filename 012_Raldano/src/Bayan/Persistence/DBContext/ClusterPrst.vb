Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for Cluster records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class ClusterPrst
    Inherits PersistenceBase(Of Cluster)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Cluster)
        Get
            Return CType(DataContext, BayanEntities).Clusters
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode equals the given entity's; returns
    ''' Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As Cluster) As Cluster
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Cluster)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Cluster)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Cluster)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
