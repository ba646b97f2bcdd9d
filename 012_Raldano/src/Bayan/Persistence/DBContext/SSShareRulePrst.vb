Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for SSShareRule records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class SSShareRulePrst
    Inherits PersistenceBase(Of SSShareRule)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of SSShareRule)
        Get
            Return DataContext.Set(Of SSShareRule)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and RuleNumber all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As SSShareRule) As SSShareRule
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.RuleNumber = Entity.RuleNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As SSShareRule)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As SSShareRule)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As SSShareRule)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
