Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeVacation records. The context passed to New must be a DaltedexEntities, as EntitySet casts to it.
''' </summary>
Public Class EmployeeVacationPrst
    Inherits PersistenceBase(Of EmployeeVacation)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeVacation)
        Get
            Return CType(DataContext, DaltedexEntities).EmployeeVacations
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode,
    ''' AdjustmentFlag and StartDate all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeVacation) As EmployeeVacation
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.VacationTypeCode = Entity.VacationTypeCode AndAlso
                                                               X.AdjustmentFlag = Entity.AdjustmentFlag AndAlso
                                                               X.StartDate = Entity.StartDate)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeVacation)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeVacation)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeVacation)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
