' Gives the generic persistence base its access to Fund rows. The constructor stores the context,
' EntitySet reads that context's Funds set, and FindMatchedEntity looks up a stored fund by
' cluster code, property code and fund code.
Imports System.Data.Linq
Imports System.Data.Entity
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext
Public Class FundPrst
    Inherits PersistenceBase(Of Fund)

    ''' <summary>
    ''' The context passed here must be a BayanEntities instance, because EntitySet casts it to that
    ''' type and the cast throws for any other DbContext.
    ''' </summary>
    Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
        Me.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Fund)
        Get
            Return CType(Me.DataContext, EntityFramework.BayanEntities).Funds
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(ByVal Entity As Fund) As Fund
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.FundCode = Entity.FundCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Fund)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Fund)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Fund)

    End Sub

End Class

End Namespace
