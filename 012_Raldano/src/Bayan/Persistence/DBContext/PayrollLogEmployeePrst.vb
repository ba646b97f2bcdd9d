Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for PayrollLogEmployee records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class PayrollLogEmployeePrst
    Inherits PersistenceBase(Of PayrollLogEmployee)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of PayrollLogEmployee)
        Get
            Return DataContext.Set(Of PayrollLogEmployee)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when LogID, ClusterCode, PropertyCode and EmployeeNumber all equal the
    ''' given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As PayrollLogEmployee) As PayrollLogEmployee
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.LogID = Entity.LogID AndAlso
                                                               X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As PayrollLogEmployee)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As PayrollLogEmployee)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As PayrollLogEmployee)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
