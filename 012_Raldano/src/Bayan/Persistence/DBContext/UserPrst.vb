Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for User records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class UserPrst
    Inherits PersistenceBase(Of [User])

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of [User])
        Get
            Return CType(DataContext, BayanEntities).Users
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode and UserID all equal the given entity's; returns
    ''' Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As [User]) As [User]
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.UserID = Entity.UserID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As [User])
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As [User])
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As [User])
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
