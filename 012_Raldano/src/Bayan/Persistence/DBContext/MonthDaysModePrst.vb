' Gives MonthDaysMode records their persistence on the Bayan Entity Framework context: the
' constructor stores the context, EntitySet exposes its MonthDaysModes, and matching keys on
' cluster and mode code.
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext
    Public Class MonthDaysModePrst
        Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of MonthDaysMode)

        Public Sub New(pmCxt As System.Data.Entity.DbContext)
            DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As IQueryable(Of MonthDaysMode)
            Get
                ' The context given to the constructor must be a BayanEntities instance, or this
                ' cast fails.
                Return CType(DataContext, Raldano.Bayan.EntityFramework.BayanEntities).MonthDaysModes
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As MonthDaysMode) As MonthDaysMode

            ' A record matches only when both ClusterCode and MonthDaysModeCode agree.
            Return EntitySet.DefaultIfEmpty.First(Function(X As MonthDaysMode) X.ClusterCode = Entity.ClusterCode AndAlso X.MonthDaysModeCode = Entity.MonthDaysModeCode)

        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As MonthDaysMode)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As MonthDaysMode)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As MonthDaysMode)

        End Sub
    End Class
End Namespace
