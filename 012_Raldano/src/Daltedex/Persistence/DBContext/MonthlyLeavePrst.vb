Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for MonthlyLeaf records (a month's leave hours of one employee and leave type, and
''' their deduction), under the name the timekeeping files use. The context passed to New must be
''' a DaltedexEntities.
''' </summary>
Public Class MonthlyLeavePrst
    Inherits PersistenceBase(Of MonthlyLeaf)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MonthlyLeaf)
        Get
            Return DataContext.Set(Of MonthlyLeaf)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, PayMonth, EmployeeNumber and
    ''' VacationTypeCode all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MonthlyLeaf) As MonthlyLeaf
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.PayMonth = Entity.PayMonth AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.VacationTypeCode = Entity.VacationTypeCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MonthlyLeaf)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MonthlyLeaf)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MonthlyLeaf)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
