Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for MonthlyPayrollLaborSheet records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class MonthlyPayrollLaborSheetPrst
    Inherits PersistenceBase(Of MonthlyPayrollLaborSheet)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MonthlyPayrollLaborSheet)
        Get
            Return CType(DataContext, BayanEntities).MonthlyPayrollLaborSheets
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, PayMonth and EmployeeNumber all equal
    ''' the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MonthlyPayrollLaborSheet) As MonthlyPayrollLaborSheet
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.PayMonth = Entity.PayMonth AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MonthlyPayrollLaborSheet)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MonthlyPayrollLaborSheet)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MonthlyPayrollLaborSheet)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
