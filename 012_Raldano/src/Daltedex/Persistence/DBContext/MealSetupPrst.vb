' Gives the base persistence class access to MealSetup rows in a DaltedexEntities context. The
' constructor keeps the context, EntitySet returns its MealSetups set, and FindMatchedEntity looks
' up the stored row that shares the given entity's ClusterCode and PropertyCode.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity

Namespace Daltedex.Persistence.DBContext
    Public Class MealSetupPrst
        Inherits Core.Framework.Persistence.DbCxt.PersistenceBase(Of MealSetup)

        ''' <summary>
        ''' Takes any DbContext, but EntitySet casts it to DaltedexEntities, so any other context
        ''' type fails there with an InvalidCastException.
        ''' </summary>
        Public Sub New(pmCxt As System.Data.Entity.DbContext)
            DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of MealSetup)
            Get
                Return CType(DataContext, DaltedexEntities).MealSetups
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As MealSetup) As MealSetup
            ' A row in the same cluster but with another PropertyCode does not match, because both
            ' codes must be equal.
            Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode)
        End Function

        ''' <summary>
        ''' No delete, insert or update checks are added for meal setups.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As MealSetup)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As MealSetup)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As MealSetup)

        End Sub


    End Class
End Namespace
