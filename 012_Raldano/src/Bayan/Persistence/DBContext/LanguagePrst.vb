' Lets the shared persistence base work with Language rows in a BayanEntities context. The class
' supplies the entity set, the cluster and language code match, and empty validation hooks.
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext
    Public Class LanguagePrst
        Inherits PersistenceBase(Of Raldano.Bayan.Entities.Language)

        Sub New(ByVal pmCxt As Data.Entity.DbContext)
            ' The context must be a BayanEntities instance, because EntitySet casts it and fails
            ' with an InvalidCastException otherwise.
            DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Language)
            Get
                Return CType(DataContext, BayanEntities).Languages
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As Raldano.Bayan.Entities.Language) As Raldano.Bayan.Entities.Language

            ' The key is the cluster code plus the language code; First throws when no stored row
            ' has both.
            Return (From X As Entities.Language In EntitySet.DefaultIfEmpty
                    Where X.ClusterCode = Entity.ClusterCode And
                          X.LanguageCode = Entity.LanguageCode).First
        End Function

        ''' <summary>
        ''' Deletes, inserts and updates pass with no validation.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As Raldano.Bayan.Entities.Language)
        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Raldano.Bayan.Entities.Language)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Raldano.Bayan.Entities.Language)
        End Sub
    End Class
End Namespace
