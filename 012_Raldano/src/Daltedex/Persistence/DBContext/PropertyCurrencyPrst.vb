Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for PropertyCurrency records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class PropertyCurrencyPrst
    Inherits PersistenceBase(Of PropertyCurrency)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of PropertyCurrency)
        Get
            Return DataContext.Set(Of PropertyCurrency)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and CurrencyCode all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As PropertyCurrency) As PropertyCurrency
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.CurrencyCode = Entity.CurrencyCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As PropertyCurrency)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As PropertyCurrency)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As PropertyCurrency)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
