Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for TKErrorsArray records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class TKErrorsArrayPrst
    Inherits PersistenceBase(Of TKErrorsArray)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of TKErrorsArray)
        Get
            Return DataContext.Set(Of TKErrorsArray)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, TKErrorCode and SessionID all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As TKErrorsArray) As TKErrorsArray
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.TKErrorCode = Entity.TKErrorCode AndAlso
                                                               X.SessionID = Entity.SessionID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As TKErrorsArray)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TKErrorsArray)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TKErrorsArray)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
