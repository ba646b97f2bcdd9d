Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for Currency records. The context passed to New must be a DaltedexEntities, as
''' EntitySet casts to it.
''' </summary>
Public Class CurrencyPrst
    Inherits PersistenceBase(Of Currency)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Currency)
        Get
            Return CType(DataContext, DaltedexEntities).Currencies
        End Get
    End Property

    ''' <summary>
    ''' A CurrencyCode matches only within the same ClusterCode. First throws when no record
    ''' matches, because DefaultIfEmpty does not make it return Nothing.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As Currency) As Currency
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode _
                                                              AndAlso X.CurrencyCode = Entity.CurrencyCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Currency)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Currency)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Currency)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
