' Adapts the generic persistence base to TKShiftMode rows: it keeps the given context, exposes its
' TKShiftModes set as EntitySet, and finds the stored row that shares an entity's ClusterCode and
' ShiftModeCode.
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Core

Namespace Daltedex.Persistence.DBContext
    Public Class TKShiftModePrst : Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of Raldano.Daltedex.Entities.TKShiftMode)

        ''' <summary>
        ''' The context must be a DaltedexEntities instance, because EntitySet casts it and throws
        ''' InvalidCastException for any other DbContext.
        ''' </summary>
        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            ' The base class holds this context, and EntitySet reads it on every access, so all
            ' queries from this instance run on one context.
            MyBase.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Entities.TKShiftMode)
            Get
                Return DirectCast(MyBase.DataContext, DaltedexEntities).TKShiftModes
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As Entities.TKShiftMode) As Entities.TKShiftMode
            ' ClusterCode plus ShiftModeCode act as the key. First is used rather than
            ' FirstOrDefault, so a pair with no stored row raises an exception instead of
            ' returning Nothing.
            Return EntitySet.DefaultIfEmpty().First(Function(X As Daltedex.Entities.TKShiftMode) X.ClusterCode = Entity.ClusterCode AndAlso X.ShiftModeCode = Entity.ShiftModeCode)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.TKShiftMode)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.TKShiftMode)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.TKShiftMode)

        End Sub

    End Class
End Namespace
