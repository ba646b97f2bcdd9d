Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for AllowancesArray records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class AllowancesArrayPrst
    Inherits PersistenceBase(Of AllowancesArray)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of AllowancesArray)
        Get
            Return DataContext.Set(Of AllowancesArray)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, AllowanceCode and SessionID all equal
    ''' the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As AllowancesArray) As AllowancesArray
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.AllowanceCode = Entity.AllowanceCode AndAlso
                                                               X.SessionID = Entity.SessionID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As AllowancesArray)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As AllowancesArray)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As AllowancesArray)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
