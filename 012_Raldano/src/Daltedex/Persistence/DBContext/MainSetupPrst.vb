' Gives the base persistence class its view of MainSetup rows held in a DaltedexEntities context.
' The constructor stores the context, EntitySet exposes the MainSetups set from it, and
' FindMatchedEntity uses that set to find the stored row that shares a given entity's ClusterCode
' and PropertyCode.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity

Namespace Daltedex.Persistence.DBContext
    Public Class MainSetupPrst
        Inherits Core.Framework.Persistence.DbCxt.PersistenceBase(Of MainSetup)

        ''' <summary>
        ''' Takes any DbContext, but EntitySet casts it to DaltedexEntities, so any other context
        ''' type fails there with an InvalidCastException.
        ''' </summary>
        Public Sub New(pmCxt As System.Data.Entity.DbContext)
            DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of MainSetup)
            Get
                Return CType(DataContext, DaltedexEntities).MainSetups
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As MainSetup) As MainSetup
            ' ClusterCode and PropertyCode together form the match key, and the query runs against
            ' the context only when First is called.
            Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As MainSetup)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As MainSetup)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As MainSetup)

        End Sub

    End Class
End Namespace
