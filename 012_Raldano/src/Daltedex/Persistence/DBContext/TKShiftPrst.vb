' Adapts the generic persistence base to TKShift rows: it keeps the given context, exposes its
' TKShifts set as EntitySet, and finds the stored row that shares an entity's ClusterCode,
' PropertyCode and ShiftCode.
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Core

Namespace Daltedex.Persistence.DBContext
    Public Class TKShiftPrst : Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of Raldano.Daltedex.Entities.TKShift)

        ''' <summary>
        ''' Pass a DaltedexEntities context, because any other DbContext makes the EntitySet cast
        ''' throw InvalidCastException.
        ''' </summary>
        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            ' The base class holds this context, and EntitySet reads it on every access, so all
            ' queries from this instance share it.
            MyBase.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Entities.TKShift)
            Get
                Return DirectCast(MyBase.DataContext, DaltedexEntities).TKShifts
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As Entities.TKShift) As Entities.TKShift
            ' The key has three parts, so two rows that differ only in PropertyCode are told
            ' apart. A triple with no stored row raises an exception from First rather than
            ' returning Nothing.
            Return EntitySet.DefaultIfEmpty().First(Function(X As Daltedex.Entities.TKShift) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.ShiftCode = Entity.ShiftCode)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.TKShift)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.TKShift)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.TKShift)

        End Sub

    End Class
End Namespace
