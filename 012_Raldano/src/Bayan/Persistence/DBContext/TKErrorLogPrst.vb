Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for TKErrorLog records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class TKErrorLogPrst
    Inherits PersistenceBase(Of TKErrorLog)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of TKErrorLog)
        Get
            Return DataContext.Set(Of TKErrorLog)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when LogID, ClusterCode and PropertyCode all equal the given entity's;
    ''' returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As TKErrorLog) As TKErrorLog
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.LogID = Entity.LogID AndAlso
                                                               X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As TKErrorLog)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TKErrorLog)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TKErrorLog)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
