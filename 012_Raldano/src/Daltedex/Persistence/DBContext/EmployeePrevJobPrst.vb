' The Daltedex line's EmployeePrevJobPrst, as the Bayan line's (012 Bayan/Persistence/DBContext/EmployeePrevJobPrst.vb).
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for EmployeePrevJob records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class EmployeePrevJobPrst
    Inherits PersistenceBase(Of EmployeePrevJob)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeePrevJob)
        Get
            Return DataContext.Set(Of EmployeePrevJob)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, EmployeeNumber and StartDate all
    ''' equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeePrevJob) As EmployeePrevJob
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.StartDate = Entity.StartDate)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeePrevJob)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeePrevJob)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeePrevJob)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
