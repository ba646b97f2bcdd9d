' Adapts the generic persistence base to TKTransType rows: it keeps the given context, exposes its
' TKTransTypes set as EntitySet, and finds the stored row that shares an entity's ClusterCode and
' TransTypeCode.
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Core

Namespace Daltedex.Persistence.DBContext
    Public Class TKTransTypePrst : Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of Raldano.Daltedex.Entities.TKTransType)

        ''' <summary>
        ''' The context must be DaltedexEntities, since EntitySet casts it with DirectCast and fails
        ''' on any other type.
        ''' </summary>
        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            ' The base class holds this context, and EntitySet reads it on every access, so all
            ' queries from this instance share it.
            MyBase.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Entities.TKTransType)
            Get
                Return DirectCast(MyBase.DataContext, DaltedexEntities).TKTransTypes
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As Entities.TKTransType) As Entities.TKTransType
            ' ClusterCode plus TransTypeCode act as the key. Because First is used, a pair with no
            ' stored row raises an exception instead of returning Nothing.
            Return EntitySet.DefaultIfEmpty().First(Function(X As Daltedex.Entities.TKTransType) X.ClusterCode = Entity.ClusterCode AndAlso X.TransTypeCode = Entity.TransTypeCode)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.TKTransType)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.TKTransType)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.TKTransType)

        End Sub

    End Class
End Namespace
