Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for MonthlyPayrollTaxCalculation records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class MonthlyPayrollTaxCalculationPrst
    Inherits PersistenceBase(Of MonthlyPayrollTaxCalculation)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MonthlyPayrollTaxCalculation)
        Get
            Return CType(DataContext, BayanEntities).MonthlyPayrollTaxCalculations
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, PayMonth, ForMonth, EmployeeNumber and
    ''' RecordNumber all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MonthlyPayrollTaxCalculation) As MonthlyPayrollTaxCalculation
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.PayMonth = Entity.PayMonth AndAlso
                                                               X.ForMonth = Entity.ForMonth AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.RecordNumber = Entity.RecordNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MonthlyPayrollTaxCalculation)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MonthlyPayrollTaxCalculation)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MonthlyPayrollTaxCalculation)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
