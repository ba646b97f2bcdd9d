' Links the generic PersistenceBase to the SystemLexicons set of a DaltedexEntities context: the
' constructor hands over the context, EntitySet exposes that set as a query, and FindMatchedEntity
' finds the stored row with the same LexiconID as a given entity.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports System.Data.Entity

Namespace Daltedex.Persistence.DBContext

    Public Class SystemLexiconPrst
        Inherits PersistenceBase(Of Raldano.Daltedex.Entities.SystemLexicon)

        ''' <summary>
        ''' The context must be a DaltedexEntities instance, because EntitySet casts it and CType
        ''' throws InvalidCastException for any other DbContext type.
        ''' </summary>
        Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
            MyBase.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of SystemLexicon)
            Get
                ' The context is cast again on every read, so queries built on this property run
                ' through the context given to the constructor.
                Return CType(DataContext, EntityFramework.DaltedexEntities).SystemLexicons
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal [Entity] As SystemLexicon) As SystemLexicon
            ' LexiconID alone decides the match, unlike the classes beside it, which compare
            ' several codes.
            Return EntitySet.DefaultIfEmpty.First( _
                        Function(X As SystemLexicon) X.LexiconID = [Entity].LexiconID)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef [Entity] As SystemLexicon)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef [Entity] As SystemLexicon)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef [Entity] As SystemLexicon)

        End Sub
    End Class

End Namespace
