Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for MainSetup records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class MainSetupPrst
    Inherits PersistenceBase(Of MainSetup)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MainSetup)
        Get
            Return CType(DataContext, BayanEntities).MainSetups
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode and PropertyCode all equal the given entity's;
    ''' returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MainSetup) As MainSetup
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MainSetup)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MainSetup)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MainSetup)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
