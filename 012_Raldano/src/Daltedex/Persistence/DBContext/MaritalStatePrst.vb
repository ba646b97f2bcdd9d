' Gives the base persistence class access to MaritalState rows in a DaltedexEntities context. The
' constructor keeps the context, and EntitySet reads the MaritalStates set from it on each access.
' FindMatchedEntity queries that set for the row with the same ClusterCode and MaritalStateCode as
' the given entity.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity

Namespace Daltedex.Persistence.DBContext
    Public Class MaritalStatePrst
        Inherits Core.Framework.Persistence.DbCxt.PersistenceBase(Of MaritalState)

        ''' <summary>
        ''' Takes any DbContext, but EntitySet casts it to DaltedexEntities, so any other context
        ''' type fails there with an InvalidCastException.
        ''' </summary>
        Public Sub New(pmCxt As System.Data.Entity.DbContext)
            DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Raldano.Daltedex.Entities.MaritalState)
            Get
                Return CType(DataContext, DaltedexEntities).MaritalStates
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As Raldano.Daltedex.Entities.MaritalState) As Raldano.Daltedex.Entities.MaritalState
            ' Unlike the setup classes here, the key is ClusterCode plus MaritalStateCode rather
            ' than PropertyCode, so both codes must be equal for a row to match.
            Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.MaritalStateCode = Entity.MaritalStateCode)
        End Function

        ''' <summary>
        ''' The validation hooks add no checks for marital states, and ByRef would let an override
        ''' replace the caller's entity.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As Raldano.Daltedex.Entities.MaritalState)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Raldano.Daltedex.Entities.MaritalState)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Raldano.Daltedex.Entities.MaritalState)

        End Sub
    End Class
End Namespace
