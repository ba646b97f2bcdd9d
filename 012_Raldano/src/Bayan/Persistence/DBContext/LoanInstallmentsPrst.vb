Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for LoanInstallment records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class LoanInstallmentsPrst
    Inherits PersistenceBase(Of LoanInstallment)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of LoanInstallment)
        Get
            Return CType(DataContext, BayanEntities).LoanInstallments
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, LoanID and InstallmentNumber all equal
    ''' the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As LoanInstallment) As LoanInstallment
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.LoanID = Entity.LoanID AndAlso
                                                               X.InstallmentNumber = Entity.InstallmentNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As LoanInstallment)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As LoanInstallment)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As LoanInstallment)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
