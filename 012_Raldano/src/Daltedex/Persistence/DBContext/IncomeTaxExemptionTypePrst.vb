' The Daltedex line's IncomeTaxExemptionTypePrst, as the Bayan line's (012 Bayan/Persistence/DBContext/IncomeTaxExemptionTypePrst.vb).
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for IncomeTaxExemptionType records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class IncomeTaxExemptionTypePrst
    Inherits PersistenceBase(Of IncomeTaxExemptionType)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of IncomeTaxExemptionType)
        Get
            Return DataContext.Set(Of IncomeTaxExemptionType)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode and ExemptionTypeID all equal the given entity's;
    ''' returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As IncomeTaxExemptionType) As IncomeTaxExemptionType
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.ExemptionTypeID = Entity.ExemptionTypeID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As IncomeTaxExemptionType)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As IncomeTaxExemptionType)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As IncomeTaxExemptionType)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
