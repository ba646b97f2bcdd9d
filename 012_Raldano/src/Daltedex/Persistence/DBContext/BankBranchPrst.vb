Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for BankBranch records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class BankBranchPrst
    Inherits PersistenceBase(Of BankBranch)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of BankBranch)
        Get
            Return DataContext.Set(Of BankBranch)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and BankBranchCode all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As BankBranch) As BankBranch
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.BankBranchCode = Entity.BankBranchCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As BankBranch)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As BankBranch)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As BankBranch)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
