' The Daltedex line's IncomeTaxSalaryExemptionPrst, as the Bayan line's (012 Bayan/Persistence/DBContext/IncomeTaxSalaryExemptionPrst.vb).
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for IncomeTaxSalaryExemption records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class IncomeTaxSalaryExemptionPrst
    Inherits PersistenceBase(Of IncomeTaxSalaryExemption)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of IncomeTaxSalaryExemption)
        Get
            Return DataContext.Set(Of IncomeTaxSalaryExemption)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and RuleNumber all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As IncomeTaxSalaryExemption) As IncomeTaxSalaryExemption
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.RuleNumber = Entity.RuleNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As IncomeTaxSalaryExemption)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As IncomeTaxSalaryExemption)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As IncomeTaxSalaryExemption)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
