' The Daltedex line's MonthlyExchangeRatePrst, as the Bayan line's (012 Bayan/Persistence/DBContext/MonthlyExchangeRatePrst.vb).
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for MonthlyExchangeRate records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class MonthlyExchangeRatePrst
    Inherits PersistenceBase(Of MonthlyExchangeRate)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MonthlyExchangeRate)
        Get
            Return DataContext.Set(Of MonthlyExchangeRate)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, PayMonth and CurrencyCode all equal
    ''' the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MonthlyExchangeRate) As MonthlyExchangeRate
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.PayMonth = Entity.PayMonth AndAlso
                                                               X.CurrencyCode = Entity.CurrencyCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MonthlyExchangeRate)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MonthlyExchangeRate)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MonthlyExchangeRate)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
