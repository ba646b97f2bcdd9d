' Gives the shared persistence base what it needs for course records in the Bayan model: the
' course table and a lookup by composite key.
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Namespace Bayan.Persistence.DBContext
Public Class TRCoursePrst
    Inherits PersistenceBase(Of TRCours)

    Public Sub New(pmCxt As Data.Entity.DbContext)
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of TRCours)
        Get
            ' The context passed to the constructor must be a BayanEntities instance, or this cast
            ' fails at run time.
            Return CType(DataContext, BayanEntities).TRCourses
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(ByVal Entity As TRCours) As TRCours
        ' A stored course matches only when cluster, property and course codes all match, so
        ' courses sharing two codes stay distinct.
        Return (From X As TRCours In EntitySet.DefaultIfEmpty
                Where X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.CourseCode = Entity.CourseCode).First
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As TRCours)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TRCours)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TRCours)

    End Sub

End Class
End Namespace
