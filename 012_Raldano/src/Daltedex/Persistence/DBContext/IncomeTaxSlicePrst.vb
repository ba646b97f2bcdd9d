' The Daltedex line's IncomeTaxSlicePrst, as the Bayan line's (012 Bayan/Persistence/DBContext/IncomeTaxSlicePrst.vb).
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for IncomeTaxSlice records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class IncomeTaxSlicePrst
    Inherits PersistenceBase(Of IncomeTaxSlice)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of IncomeTaxSlice)
        Get
            Return DataContext.Set(Of IncomeTaxSlice)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and SliceNumber all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As IncomeTaxSlice) As IncomeTaxSlice
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.SliceNumber = Entity.SliceNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As IncomeTaxSlice)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As IncomeTaxSlice)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As IncomeTaxSlice)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
