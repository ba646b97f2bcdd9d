Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for BOVoucherDetail records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class BOVoucherDetailsPrst
    Inherits PersistenceBase(Of BOVoucherDetail)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of BOVoucherDetail)
        Get
            Return DataContext.Set(Of BOVoucherDetail)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, PayMonth, VoucherTypeCode,
    ''' RecordNumber, EmployeeNumber and AccountNumber all equal the given entity's; returns Nothing
    ''' if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As BOVoucherDetail) As BOVoucherDetail
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.PayMonth = Entity.PayMonth AndAlso
                                                               X.VoucherTypeCode = Entity.VoucherTypeCode AndAlso
                                                               X.RecordNumber = Entity.RecordNumber AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.AccountNumber = Entity.AccountNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As BOVoucherDetail)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As BOVoucherDetail)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As BOVoucherDetail)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
