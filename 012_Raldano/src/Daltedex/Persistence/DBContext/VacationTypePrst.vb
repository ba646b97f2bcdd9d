Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for VacationType records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class VacationTypePrst
    Inherits PersistenceBase(Of VacationType)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of VacationType)
        Get
            Return DataContext.Set(Of VacationType)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and VacationTypeCode all equal the
    ''' given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As VacationType) As VacationType
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.VacationTypeCode = Entity.VacationTypeCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As VacationType)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As VacationType)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As VacationType)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
