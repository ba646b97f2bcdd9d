Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeTypesArray records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class EmployeeTypesArrayPrst
    Inherits PersistenceBase(Of EmployeeTypesArray)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeTypesArray)
        Get
            Return CType(DataContext, BayanEntities).EmployeeTypesArrays
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, EmployeeTypeCode and SessionID all
    ''' equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeTypesArray) As EmployeeTypesArray
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeTypeCode = Entity.EmployeeTypeCode AndAlso
                                                               X.SessionID = Entity.SessionID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeTypesArray)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeTypesArray)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeTypesArray)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
