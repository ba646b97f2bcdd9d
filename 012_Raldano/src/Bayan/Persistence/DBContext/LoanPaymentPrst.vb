Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for LoanPayment records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class LoanPaymentPrst
    Inherits PersistenceBase(Of LoanPayment)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of LoanPayment)
        Get
            Return DataContext.Set(Of LoanPayment)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, LoanID, InstallmentNumber and
    ''' PaymentNumber all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As LoanPayment) As LoanPayment
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.LoanID = Entity.LoanID AndAlso
                                                               X.InstallmentNumber = Entity.InstallmentNumber AndAlso
                                                               X.PaymentNumber = Entity.PaymentNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As LoanPayment)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As LoanPayment)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As LoanPayment)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
