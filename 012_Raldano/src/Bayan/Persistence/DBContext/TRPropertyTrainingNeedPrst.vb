' Binds the generic persistence base to the property training-need rows of the Bayan context. The
' constructor stores the context, EntitySet later casts it to reach the table, and
' FindMatchedEntity looks up the stored row whose cluster, property and course codes equal the
' given entity's.
Imports System.Data.Entity
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
    Public Class TRPropertyTrainingNeedPrst
        Inherits PersistenceBase(Of TRPropertyTrainingNeed)
        Sub New(pmCxt As Data.Entity.DbContext)
            MyBase.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As IQueryable(Of TRPropertyTrainingNeed)
            Get
                ' DirectCast throws if the context passed to the constructor is not a
                ' BayanEntities.
                Return DirectCast(MyBase.DataContext, BayanEntities).TRPropertyTrainingNeeds
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As TRPropertyTrainingNeed) As TRPropertyTrainingNeed
          ' All three codes must match together. When nothing matches, First throws rather than
          ' returning Nothing.
          Return (From X In EntitySet.DefaultIfEmpty
                      Where (X.ClusterCode = Entity.ClusterCode) _
 And (X.PropertyCode = Entity.PropertyCode) _
 And (X.CourseCode = Entity.CourseCode)
                      ).First
        End Function

        ''' <summary>
        ''' The delete, insert and update hooks are empty, so this class adds no checks of its own.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As TRPropertyTrainingNeed)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As TRPropertyTrainingNeed)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As TRPropertyTrainingNeed)

        End Sub
    End Class
End Namespace
