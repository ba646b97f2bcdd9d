Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for Allowance records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class AllowancePrst
    Inherits PersistenceBase(Of Allowance)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Allowance)
        Get
            Return DataContext.Set(Of Allowance)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and AllowanceCode all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As Allowance) As Allowance
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.AllowanceCode = Entity.AllowanceCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Allowance)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Allowance)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Allowance)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
