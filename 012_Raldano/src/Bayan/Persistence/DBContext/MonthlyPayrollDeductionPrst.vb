Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for MonthlyPayrollDeduction records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class MonthlyPayrollDeductionPrst
    Inherits PersistenceBase(Of MonthlyPayrollDeduction)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MonthlyPayrollDeduction)
        Get
            Return CType(DataContext, BayanEntities).MonthlyPayrollDeductions
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, PayMonth, ForMonth, EmployeeNumber and
    ''' DeductionCode all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MonthlyPayrollDeduction) As MonthlyPayrollDeduction
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.PayMonth = Entity.PayMonth AndAlso
                                                               X.ForMonth = Entity.ForMonth AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.DeductionCode = Entity.DeductionCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MonthlyPayrollDeduction)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MonthlyPayrollDeduction)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MonthlyPayrollDeduction)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
