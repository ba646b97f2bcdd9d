Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for MonthlyPayrollAllowance records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class MonthlyPayrollAllowancePrst
    Inherits PersistenceBase(Of MonthlyPayrollAllowance)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MonthlyPayrollAllowance)
        Get
            Return CType(DataContext, BayanEntities).MonthlyPayrollAllowances
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, PayMonth, ForMonth, EmployeeNumber and
    ''' AllowanceCode all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MonthlyPayrollAllowance) As MonthlyPayrollAllowance
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.PayMonth = Entity.PayMonth AndAlso
                                                               X.ForMonth = Entity.ForMonth AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.AllowanceCode = Entity.AllowanceCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MonthlyPayrollAllowance)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MonthlyPayrollAllowance)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MonthlyPayrollAllowance)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
