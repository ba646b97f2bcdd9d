Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for Bank records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class BankPrst
    Inherits PersistenceBase(Of Bank)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Bank)
        Get
            Return DataContext.Set(Of Bank)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and BankCode all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As Bank) As Bank
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.BankCode = Entity.BankCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Bank)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Bank)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Bank)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
