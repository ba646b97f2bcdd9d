Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for PropertySignificantAllowance records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class PropertySignificantAllowancePrst
    Inherits PersistenceBase(Of PropertySignificantAllowance)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of PropertySignificantAllowance)
        Get
            Return DataContext.Set(Of PropertySignificantAllowance)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and AllowanceKey all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As PropertySignificantAllowance) As PropertySignificantAllowance
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.AllowanceKey = Entity.AllowanceKey)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As PropertySignificantAllowance)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As PropertySignificantAllowance)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As PropertySignificantAllowance)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
