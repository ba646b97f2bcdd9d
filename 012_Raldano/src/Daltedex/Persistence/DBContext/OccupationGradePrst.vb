Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for OccupationGrade records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class OccupationGradePrst
    Inherits PersistenceBase(Of OccupationGrade)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of OccupationGrade)
        Get
            Return DataContext.Set(Of OccupationGrade)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, OccupationCode and GradeCode all equal
    ''' the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As OccupationGrade) As OccupationGrade
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.OccupationCode = Entity.OccupationCode AndAlso
                                                               X.GradeCode = Entity.GradeCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As OccupationGrade)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As OccupationGrade)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As OccupationGrade)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
