Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeBank records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class EmployeeBankPrst
    Inherits PersistenceBase(Of EmployeeBank)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeBank)
        Get
            Return CType(DataContext, BayanEntities).EmployeeBanks
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, TransferID, EmployeeNumber and
    ''' BankBranchCode all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeBank) As EmployeeBank
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.TransferID = Entity.TransferID AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.BankBranchCode = Entity.BankBranchCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeBank)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeBank)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeBank)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
