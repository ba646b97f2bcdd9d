Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for BOVoucher records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class BOVoucherPrst
    Inherits PersistenceBase(Of BOVoucher)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of BOVoucher)
        Get
            Return DataContext.Set(Of BOVoucher)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, PayMonth and VoucherTypeCode all equal
    ''' the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As BOVoucher) As BOVoucher
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.PayMonth = Entity.PayMonth AndAlso
                                                               X.VoucherTypeCode = Entity.VoucherTypeCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As BOVoucher)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As BOVoucher)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As BOVoucher)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
