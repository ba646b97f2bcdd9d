Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for MonthlyPayroll records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class MonthlyPayrollPrst
    Inherits PersistenceBase(Of MonthlyPayroll)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MonthlyPayroll)
        Get
            Return CType(DataContext, BayanEntities).MonthlyPayrolls
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, PayMonth and EmployeeNumber all equal
    ''' the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MonthlyPayroll) As MonthlyPayroll
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.PayMonth = Entity.PayMonth AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MonthlyPayroll)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MonthlyPayroll)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MonthlyPayroll)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
