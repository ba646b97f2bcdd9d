Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for PropertySignificantDeduction records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class PropertySignificantDeductionPrst
    Inherits PersistenceBase(Of PropertySignificantDeduction)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of PropertySignificantDeduction)
        Get
            Return DataContext.Set(Of PropertySignificantDeduction)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and DeductionKey all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As PropertySignificantDeduction) As PropertySignificantDeduction
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.DeductionKey = Entity.DeductionKey)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As PropertySignificantDeduction)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As PropertySignificantDeduction)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As PropertySignificantDeduction)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
