' Gives the shared persistence base what it needs for course-state records in the Bayan model: the
' state table and a lookup by composite key.
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Namespace Bayan.Persistence.DBContext
Public Class TRCourseStatePrst
    Inherits PersistenceBase(Of TRCourseState)

    Public Sub New(pmCxt As Data.Entity.DbContext)
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of TRCourseState)
        Get
            ' The constructor's context must be a BayanEntities instance, or this cast fails at
            ' run time.
            Return CType(DataContext, BayanEntities).TRCourseStates
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(ByVal Entity As TRCourseState) As TRCourseState
        ' A stored state matches only when cluster, property and state codes all match.
        Return (From X As TRCourseState In EntitySet.DefaultIfEmpty
                Where X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.StateCode = Entity.StateCode).First
    End Function

    ''' <summary>
    ''' These three hooks are empty, so no entity-specific checks run before delete, insert or
    ''' update.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As TRCourseState)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TRCourseState)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TRCourseState)

    End Sub

End Class
End Namespace
