' The Daltedex line's MonthlyPayrollAdvancePrst, as the Bayan line's (012 Bayan/Persistence/DBContext/MonthlyPayrollAdvancePrst.vb).
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for MonthlyPayrollAdvance records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class MonthlyPayrollAdvancePrst
    Inherits PersistenceBase(Of MonthlyPayrollAdvance)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MonthlyPayrollAdvance)
        Get
            Return DataContext.Set(Of MonthlyPayrollAdvance)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, PayMonth, EmployeeNumber and
    ''' DocumentNumber all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MonthlyPayrollAdvance) As MonthlyPayrollAdvance
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.PayMonth = Entity.PayMonth AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.DocumentNumber = Entity.DocumentNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MonthlyPayrollAdvance)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MonthlyPayrollAdvance)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MonthlyPayrollAdvance)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
