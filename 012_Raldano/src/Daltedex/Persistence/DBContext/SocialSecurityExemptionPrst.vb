Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for SocialSecurityExemption records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class SocialSecurityExemptionPrst
    Inherits PersistenceBase(Of SocialSecurityExemption)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of SocialSecurityExemption)
        Get
            Return DataContext.Set(Of SocialSecurityExemption)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, RuleNumber, AllowanceCode,
    ''' DependantRelationCode and DependantTypeCode all equal the given entity's; returns Nothing if
    ''' none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As SocialSecurityExemption) As SocialSecurityExemption
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.RuleNumber = Entity.RuleNumber AndAlso
                                                               X.AllowanceCode = Entity.AllowanceCode AndAlso
                                                               X.DependantRelationCode = Entity.DependantRelationCode AndAlso
                                                               X.DependantTypeCode = Entity.DependantTypeCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As SocialSecurityExemption)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As SocialSecurityExemption)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As SocialSecurityExemption)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
