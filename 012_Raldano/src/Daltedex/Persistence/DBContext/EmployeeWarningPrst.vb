Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeWarning records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class EmployeeWarningPrst
    Inherits PersistenceBase(Of EmployeeWarning)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeWarning)
        Get
            Return DataContext.Set(Of EmployeeWarning)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode and WarningID all equal the given entity's; returns
    ''' Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeWarning) As EmployeeWarning
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.WarningID = Entity.WarningID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeWarning)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeWarning)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeWarning)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
