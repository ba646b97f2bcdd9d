Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeRole records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class EmployeeRolePrst
    Inherits PersistenceBase(Of EmployeeRole)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeRole)
        Get
            Return DataContext.Set(Of EmployeeRole)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, EmployeePropertyCode, EmployeeNumber and
    ''' RolePropertyCode all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeRole) As EmployeeRole
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.EmployeePropertyCode = Entity.EmployeePropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.RolePropertyCode = Entity.RolePropertyCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeRole)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeRole)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeRole)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
