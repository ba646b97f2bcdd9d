' Connects DependantRelation records to the shared persistence base by returning the
' DependantRelations set of the Bayan context and finding a stored relation by its cluster code
' plus relation code.
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext
Public Class DependantRelationPrst
    Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of DependantRelation)


    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        DataContext = pmCxt
    End Sub


    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of DependantRelation)
        Get
            ' This cast requires the context given to the constructor to be a BayanEntities; any
            ' other DbContext fails here with InvalidCastException on first use.
            Return DirectCast(DataContext, Entityframework.BayanEntities).DependantRelations
        End Get
    End Property
    Protected Overrides Function FindMatchedEntity(ByVal Entity As DependantRelation) As DependantRelation

        Return (From X In EntitySet.DefaultIfEmpty
                   Where X.ClusterCode = Entity.ClusterCode And
                       X.DependantRelationCode = Entity.DependantRelationCode).First


    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As DependantRelation)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As DependantRelation)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As DependantRelation)

    End Sub

End Class
End Namespace
