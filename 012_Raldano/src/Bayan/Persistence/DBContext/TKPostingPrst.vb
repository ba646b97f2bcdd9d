Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for TKPosting records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class TKPostingPrst
    Inherits PersistenceBase(Of TKPosting)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of TKPosting)
        Get
            Return CType(DataContext, BayanEntities).TKPostings
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode and TKPostingID all equal the given entity's; returns
    ''' Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As TKPosting) As TKPosting
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.TKPostingID = Entity.TKPostingID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As TKPosting)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TKPosting)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TKPosting)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
