' Gives the base persistence class access to the PropertyCurrency rows of a BayanEntities context
' and a way to locate the stored row that matches a given entity. The constructor keeps the
' context in DataContext, EntitySet reads it back, and FindMatchedEntity queries that set by
' cluster, property and currency code.
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext
    Public Class PropertyCurrencyPrst
        Inherits PersistenceBase(Of PropertyCurrency)

        'Constructor Auto generated

        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)

            ' The parameter is typed as a plain DbContext, but EntitySet casts it to
            ' BayanEntities, so passing any other context type fails with an InvalidCastException
            ' on first use.
            Me.DataContext = pmCxt

        End Sub

        'Entity Framework EntitySet Auto generated

        Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of PropertyCurrency)
            Get
                Return DirectCast(DataContext, BayanEntities).PropertyCurrencies
            End Get
        End Property

        'FindMatchedEntity Auto generated

        Protected Overrides Function FindMatchedEntity(ByVal Entity As PropertyCurrency) As PropertyCurrency

            ' All three codes must be equal, so a row with the same cluster and property but
            ' another currency code does not match.
            Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.CurrencyCode = Entity.CurrencyCode)

        End Function

        'ValidateDelete Auto generated

        Protected Overrides Sub ValidateDelete(ByRef Entity As PropertyCurrency)

        End Sub

        'ValidateInsert Auto generated

        Protected Overrides Sub ValidateInsert(ByRef Entity As PropertyCurrency)

        End Sub

        'ValidateUpdate Auto generated

        Protected Overrides Sub ValidateUpdate(ByRef Entity As PropertyCurrency)

        End Sub

    End Class
End Namespace
