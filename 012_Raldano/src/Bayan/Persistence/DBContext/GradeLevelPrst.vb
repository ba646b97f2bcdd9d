' Gives the generic persistence base its access to GradeLevel rows. The constructor stores the
' context, EntitySet reads that context's GradeLevels set, and FindMatchedEntity looks up a stored
' level by cluster code, property code and level code.
Imports System.Data.Linq
Imports System.Data.Entity
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Namespace Bayan.Persistence.DBContext
Public Class GradeLevelPrst
    Inherits PersistenceBase(Of GradeLevel)

    Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
        Me.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of GradeLevel)
        Get
            Return CType(Me.DataContext, EntityFramework.BayanEntities).GradeLevels
        End Get
    End Property

    ''' <summary>
    ''' All three key fields on the incoming entity take part in the match, so a level with the same
    ''' LevelCode under another cluster or property is not returned.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(ByVal Entity As GradeLevel) As GradeLevel
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.LevelCode = Entity.LevelCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As GradeLevel)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As GradeLevel)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As GradeLevel)

    End Sub

End Class
End Namespace
