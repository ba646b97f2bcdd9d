Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for Employee records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class EmployeePrst
    Inherits PersistenceBase(Of Employee)
    Implements IDisposable

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Employee)
        Get
            Return DataContext.Set(Of Employee)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and EmployeeNumber all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As Employee) As Employee
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Employee)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Employee)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Employee)
        'Validate Update Business Rules
    End Sub

    ''' <summary>
    ''' Drops this object's hold on the context; the context belongs to the caller and stays open,
    ''' so queries taken from GetAll still run after Dispose.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        DataContext = Nothing
    End Sub
End Class

End Namespace
