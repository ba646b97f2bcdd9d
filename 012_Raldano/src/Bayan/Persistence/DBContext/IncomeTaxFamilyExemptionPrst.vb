Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for IncomeTaxFamilyExemption records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class IncomeTaxFamilyExemptionPrst
    Inherits PersistenceBase(Of IncomeTaxFamilyExemption)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of IncomeTaxFamilyExemption)
        Get
            Return DataContext.Set(Of IncomeTaxFamilyExemption)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, RuleNumber, MaritalStateCode,
    ''' DependantRelationCode and DependantTypeCode all equal the given entity's; returns Nothing if
    ''' none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As IncomeTaxFamilyExemption) As IncomeTaxFamilyExemption
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.RuleNumber = Entity.RuleNumber AndAlso
                                                               X.MaritalStateCode = Entity.MaritalStateCode AndAlso
                                                               X.DependantRelationCode = Entity.DependantRelationCode AndAlso
                                                               X.DependantTypeCode = Entity.DependantTypeCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As IncomeTaxFamilyExemption)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As IncomeTaxFamilyExemption)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As IncomeTaxFamilyExemption)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
