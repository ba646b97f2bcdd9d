Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for Occupation records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class OccupationPrst
    Inherits PersistenceBase(Of Occupation)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Occupation)
        Get
            Return DataContext.Set(Of Occupation)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and OccupationCode all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As Occupation) As Occupation
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.OccupationCode = Entity.OccupationCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Occupation)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Occupation)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Occupation)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
