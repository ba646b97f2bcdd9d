' Links the generic PersistenceBase to the SystemLanguages set of a DaltedexEntities context: the
' constructor hands over the context, EntitySet exposes that set as a query, and FindMatchedEntity
' finds the stored row with the same cluster and language codes as a given entity.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports System.Data.Entity

Namespace Daltedex.Persistence.DBContext

    Public Class SystemLanguagePrst
        Inherits PersistenceBase(Of Raldano.Daltedex.Entities.SystemLanguage)

        ''' <summary>
        ''' The context must be a DaltedexEntities instance, because EntitySet casts it and CType
        ''' throws InvalidCastException for any other DbContext type.
        ''' </summary>
        Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
            ' The context is only stored here. The cast happens on each EntitySet read, so a
            ' context of the wrong type fails there.
            MyBase.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of SystemLanguage)
            Get
                Return CType(DataContext, EntityFramework.DaltedexEntities).SystemLanguages
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal [Entity] As SystemLanguage) As SystemLanguage
            ' Both ClusterCode and LanguageCode must match, and no other field of Entity plays a
            ' part.
            Return EntitySet.DefaultIfEmpty.First( _
                        Function(X As SystemLanguage) X.ClusterCode = [Entity].ClusterCode AndAlso X.LanguageCode = [Entity].LanguageCode)

        End Function

        Protected Overrides Sub ValidateDelete(ByRef [Entity] As SystemLanguage)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef [Entity] As SystemLanguage)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef [Entity] As SystemLanguage)

        End Sub
    End Class

End Namespace
