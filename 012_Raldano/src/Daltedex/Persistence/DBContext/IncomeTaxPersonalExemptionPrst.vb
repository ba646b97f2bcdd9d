' The Daltedex line's IncomeTaxPersonalExemptionPrst, as the Bayan line's (012 Bayan/Persistence/DBContext/IncomeTaxPersonalExemptionPrst.vb).
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for IncomeTaxPersonalExemption records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class IncomeTaxPersonalExemptionPrst
    Inherits PersistenceBase(Of IncomeTaxPersonalExemption)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of IncomeTaxPersonalExemption)
        Get
            Return DataContext.Set(Of IncomeTaxPersonalExemption)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, RuleNumber, MaritalStateCode and
    ''' GenderCode all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As IncomeTaxPersonalExemption) As IncomeTaxPersonalExemption
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.RuleNumber = Entity.RuleNumber AndAlso
                                                               X.MaritalStateCode = Entity.MaritalStateCode AndAlso
                                                               X.GenderCode = Entity.GenderCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As IncomeTaxPersonalExemption)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As IncomeTaxPersonalExemption)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As IncomeTaxPersonalExemption)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
