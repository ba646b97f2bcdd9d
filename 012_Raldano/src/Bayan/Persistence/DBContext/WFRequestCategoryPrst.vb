' Gives the generic persistence base the WFRequestCategories set of a BayanEntities context, and
' finds stored rows by cluster code plus request category code.
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.EntityFramework
Namespace Bayan.Persistence.DBContext

Public Class WFRequestCategoryPrst
    Inherits PersistenceBase(Of WFRequestCategory)
    Public Sub New(pmCxt As Data.Entity.DbContext)
        Me.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of WFRequestCategory)
        Get
            ' The context passed to the constructor must be a BayanEntities, or this cast fails.
            Return CType(DataContext, BayanEntities).WFRequestCategories
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(Entity As WFRequestCategory) As WFRequestCategory
        ' Matches on both codes together; First throws when no row has that pair.
        Return (From X In EntitySet.DefaultIfEmpty Where X.ClusterCode = Entity.ClusterCode AndAlso
                                                X.RequestCatCode = Entity.RequestCatCode).First

    End Function

    ''' <summary>
    ''' The delete, insert and update hooks below add no checks.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As WFRequestCategory)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As WFRequestCategory)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As WFRequestCategory)

    End Sub
End Class
End Namespace
