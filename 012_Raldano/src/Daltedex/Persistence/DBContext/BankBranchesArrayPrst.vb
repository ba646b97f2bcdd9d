Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for BankBranchesArray records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class BankBranchesArrayPrst
    Inherits PersistenceBase(Of BankBranchesArray)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of BankBranchesArray)
        Get
            Return DataContext.Set(Of BankBranchesArray)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, BankBranchCode and SessionID all equal
    ''' the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As BankBranchesArray) As BankBranchesArray
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.BankBranchCode = Entity.BankBranchCode AndAlso
                                                               X.SessionID = Entity.SessionID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As BankBranchesArray)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As BankBranchesArray)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As BankBranchesArray)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
