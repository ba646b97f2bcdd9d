' Gives data access for VacationAdjustmentFlag rows by plugging a DbContext into the shared
' PersistenceBase. The constructor stores the context, EntitySet reads the VacationAdjustmentFlags
' set from it, and FindMatchedEntity finds the stored row for an entity. The three validation
' hooks add no checks of their own.
Imports Raldano.Bayan.EntityFramework
Imports System.Data.Entity
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext

    Public Class VacationAdjustmentFlagPrst
        Inherits Core.Framework.Persistence.DbCxt.PersistenceBase(Of VacationAdjustmentFlag)

        Sub New(pmCxt As Data.Entity.DbContext)

            ' The context passed in must be a BayanEntities, because EntitySet casts DataContext
            ' to that type.
            Me.DataContext = pmCxt

        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of VacationAdjustmentFlag)
            Get
                Return DirectCast(DataContext, BayanEntities).VacationAdjustmentFlags
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As VacationAdjustmentFlag) As VacationAdjustmentFlag

            ' A row matches only when both ClusterCode and AdjustmentFlag equal the entity's, and
            ' First fails when no row matches.
            Return EntitySet.DefaultIfEmpty().
                Where(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                X.AdjustmentFlag = Entity.AdjustmentFlag).First


        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As VacationAdjustmentFlag)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As VacationAdjustmentFlag)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As VacationAdjustmentFlag)

        End Sub
    End Class
End Namespace
