Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt


Namespace Bayan.Persistence.DBContext

Public Class EmployeePrst
    Inherits PersistenceBase(Of Employee)
    Implements IDisposable

    Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
        DataContext = pmCxt
    End Sub
    Protected Overrides ReadOnly Property EntitySet As IQueryable(Of Employee)
        Get
            Dim Cxt = DataContext
            ' The constructor's context must be a BayanEntities; any other DbContext makes this
            ' cast throw an InvalidCastException.
            Return CType(Cxt, BayanEntities).Employees
        End Get
    End Property
    ''' <summary>
    ''' A stored employee matches only when cluster code, property code and employee number are all
    ''' equal.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As Employee) As Employee
        Dim Emp = EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.EmployeeNumber = Entity.EmployeeNumber)
        Return Emp
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Employee)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Employee)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Employee)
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
