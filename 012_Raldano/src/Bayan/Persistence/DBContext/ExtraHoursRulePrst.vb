Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for ExtraHoursRule records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class ExtraHoursRulePrst
    Inherits PersistenceBase(Of ExtraHoursRule)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of ExtraHoursRule)
        Get
            Return CType(DataContext, BayanEntities).ExtraHoursRules
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and DiscrepancyTypeID all equal the
    ''' given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As ExtraHoursRule) As ExtraHoursRule
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.DiscrepancyTypeID = Entity.DiscrepancyTypeID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As ExtraHoursRule)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As ExtraHoursRule)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As ExtraHoursRule)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
