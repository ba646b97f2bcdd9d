' The Daltedex line's EmployeeDegreePrst, as the Bayan line's (012 Bayan/Persistence/DBContext/EmployeeDegreePrst.vb).
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeDegree records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class EmployeeDegreePrst
    Inherits PersistenceBase(Of EmployeeDegree)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeDegree)
        Get
            Return DataContext.Set(Of EmployeeDegree)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, EmployeeNumber and DegreeYear all
    ''' equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeDegree) As EmployeeDegree
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.DegreeYear = Entity.DegreeYear)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeDegree)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeDegree)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeDegree)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
