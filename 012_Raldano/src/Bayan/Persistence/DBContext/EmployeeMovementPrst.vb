Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeMovement records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class EmployeeMovementPrst
    Inherits PersistenceBase(Of EmployeeMovement)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeMovement)
        Get
            Return CType(DataContext, BayanEntities).EmployeeMovements
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode and MovementID all equal the given entity's; returns
    ''' Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeMovement) As EmployeeMovement
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.MovementID = Entity.MovementID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeMovement)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeMovement)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeMovement)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
