' Provides Sponser persistence over a supplied DbContext, so the PersistenceBase logic can query
' the Sponsers set and locate stored rows by their three-part code.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

Public  Class SponserPrst : Inherits PersistenceBase(Of Sponser)

    Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        ' The context passed in must be a BayanEntities, because EntitySet casts it to that type.
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Sponser)
        Get
            Return CType(DataContext, BayanEntities).Sponsers
        End Get
    End Property

    ''' <summary>
    ''' A stored row matches when its ClusterCode, PropertyCode and SponserCode all equal the given
    ''' entity's.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(ByVal Entity As Sponser) As Sponser
        Return EntitySet _
            .DefaultIfEmpty() _
            .First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.SponserCode = Entity.SponserCode)

    End Function

    ''' <summary>
    ''' The delete, insert and update hooks run no checks here.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As Sponser)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Sponser)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Sponser)
    End Sub
End Class
End Namespace
