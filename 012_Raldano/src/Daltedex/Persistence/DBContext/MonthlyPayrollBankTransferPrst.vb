' The Daltedex line's MonthlyPayrollBankTransferPrst, as the Bayan line's (012 Bayan/Persistence/DBContext/MonthlyPayrollBankTransferPrst.vb).
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for MonthlyPayrollBankTransfer records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class MonthlyPayrollBankTransferPrst
    Inherits PersistenceBase(Of MonthlyPayrollBankTransfer)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MonthlyPayrollBankTransfer)
        Get
            Return DataContext.Set(Of MonthlyPayrollBankTransfer)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, PayMonth, EmployeeNumber and
    ''' TransferID all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MonthlyPayrollBankTransfer) As MonthlyPayrollBankTransfer
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.PayMonth = Entity.PayMonth AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.TransferID = Entity.TransferID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MonthlyPayrollBankTransfer)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MonthlyPayrollBankTransfer)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MonthlyPayrollBankTransfer)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
