Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for DiscrepancyRule records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class DiscrepancyRulePrst
    Inherits PersistenceBase(Of DiscrepancyRule)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of DiscrepancyRule)
        Get
            Return DataContext.Set(Of DiscrepancyRule)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, DiscrepancyTypeID, VacationTypeCode
    ''' and DeductionCode all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As DiscrepancyRule) As DiscrepancyRule
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.DiscrepancyTypeID = Entity.DiscrepancyTypeID AndAlso
                                                               X.VacationTypeCode = Entity.VacationTypeCode AndAlso
                                                               X.DeductionCode = Entity.DeductionCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As DiscrepancyRule)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As DiscrepancyRule)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As DiscrepancyRule)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
