Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for Gender records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class GenderPrst
    Inherits PersistenceBase(Of Gender)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Gender)
        Get
            Return DataContext.Set(Of Gender)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode and GenderCode all equal the given entity's; returns
    ''' Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As Gender) As Gender
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.GenderCode = Entity.GenderCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Gender)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Gender)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Gender)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
