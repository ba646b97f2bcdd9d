Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for UnitOccupation records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class UnitOccupationPrst
    Inherits PersistenceBase(Of UnitOccupation)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of UnitOccupation)
        Get
            Return DataContext.Set(Of UnitOccupation)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, UnitID and OccupationCode all equal
    ''' the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As UnitOccupation) As UnitOccupation
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.UnitID = Entity.UnitID AndAlso
                                                               X.OccupationCode = Entity.OccupationCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As UnitOccupation)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As UnitOccupation)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As UnitOccupation)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
