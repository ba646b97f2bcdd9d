Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for MaritalState records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class MaritalStatePrst
    Inherits PersistenceBase(Of MaritalState)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MaritalState)
        Get
            Return CType(DataContext, BayanEntities).MaritalStates
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode and MaritalStateCode all equal the given entity's;
    ''' returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MaritalState) As MaritalState
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.MaritalStateCode = Entity.MaritalStateCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MaritalState)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MaritalState)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MaritalState)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
