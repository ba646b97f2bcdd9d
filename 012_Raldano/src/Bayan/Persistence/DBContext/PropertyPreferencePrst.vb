' Gives the base persistence class access to the PropertyPreference rows of a BayanEntities
' context and a way to find the stored row for a given entity. The context kept by the constructor
' is read back through EntitySet, which FindMatchedEntity filters by cluster and property code.
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext
    Public Class PropertyPreferencePrst
        Inherits PersistenceBase(Of PropertyPreference)

        'Constructor Auto generated

        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)

            ' EntitySet later casts this context to BayanEntities, so the caller must supply that
            ' type or queries throw an InvalidCastException.
            Me.DataContext = pmCxt

        End Sub

        'Entity Framework EntitySet Auto generated

        Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of PropertyPreference)
            Get
                Return DirectCast(DataContext, BayanEntities).PropertyPreferences
            End Get
        End Property

        'FindMatchedEntity Auto generated

        Protected Overrides Function FindMatchedEntity(ByVal Entity As PropertyPreference) As PropertyPreference

            ' Unlike the currency lookup, only two codes form the match, so a preference row is
            ' keyed by cluster and property alone.
            Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode)

        End Function

        'ValidateDelete Auto generated

        Protected Overrides Sub ValidateDelete(ByRef Entity As PropertyPreference)

        End Sub

        'ValidateInsert Auto generated

        Protected Overrides Sub ValidateInsert(ByRef Entity As PropertyPreference)

        End Sub

        'ValidateUpdate Auto generated

        Protected Overrides Sub ValidateUpdate(ByRef Entity As PropertyPreference)

        End Sub

    End Class
End Namespace
