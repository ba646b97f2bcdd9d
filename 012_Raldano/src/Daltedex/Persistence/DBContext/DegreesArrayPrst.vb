Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for DegreesArray records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class DegreesArrayPrst
    Inherits PersistenceBase(Of DegreesArray)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of DegreesArray)
        Get
            Return DataContext.Set(Of DegreesArray)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, DegreeCode and SessionID all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As DegreesArray) As DegreesArray
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.DegreeCode = Entity.DegreeCode AndAlso
                                                               X.SessionID = Entity.SessionID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As DegreesArray)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As DegreesArray)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As DegreesArray)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
