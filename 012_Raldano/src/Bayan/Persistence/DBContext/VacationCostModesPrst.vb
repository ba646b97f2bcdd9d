' Gives data access for VacationCostMode rows through the shared PersistenceBase. The constructor
' keeps the context, and EntitySet exposes its VacationCostModes set. FindMatchedEntity looks up
' the stored row by cluster and cost mode. The delete, insert and update hooks are empty, so no
' extra checks run.
Imports Raldano.Bayan.EntityFramework
Imports System.Data.Entity
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext

    Public Class VacationCostModesPrst
        Inherits Core.Framework.Persistence.DbCxt.PersistenceBase(Of VacationCostMode)

        Sub New(pmCxt As Data.Entity.DbContext)

            ' EntitySet later casts this context to BayanEntities, so any other context type fails
            ' there.
            Me.DataContext = pmCxt

        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of VacationCostMode)
            Get
                Return DirectCast(DataContext, BayanEntities).VacationCostModes
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As VacationCostMode) As VacationCostMode

            ' ClusterCode and CostModeCode together identify a row, and First fails if nothing
            ' matches.
            Return EntitySet.DefaultIfEmpty().
                Where(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                X.CostModeCode = Entity.CostModeCode).First

        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As VacationCostMode)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As VacationCostMode)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As VacationCostMode)

        End Sub

    End Class
End Namespace
