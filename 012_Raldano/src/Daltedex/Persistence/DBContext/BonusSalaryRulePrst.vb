' The Daltedex line's BonusSalaryRulePrst, as the Bayan line's (012 Bayan/Persistence/DBContext/BonusSalaryRulePrst.vb).
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for BonusSalaryRule records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class BonusSalaryRulePrst
    Inherits PersistenceBase(Of BonusSalaryRule)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of BonusSalaryRule)
        Get
            Return DataContext.Set(Of BonusSalaryRule)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and RuleNumber all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As BonusSalaryRule) As BonusSalaryRule
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.RuleNumber = Entity.RuleNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As BonusSalaryRule)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As BonusSalaryRule)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As BonusSalaryRule)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
