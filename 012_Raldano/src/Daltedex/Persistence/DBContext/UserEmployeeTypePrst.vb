Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for UserEmployeeType records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class UserEmployeeTypePrst
    Inherits PersistenceBase(Of UserEmployeeType)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of UserEmployeeType)
        Get
            Return DataContext.Set(Of UserEmployeeType)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, UserID, PropertyCode and EmployeeTypeCode all equal
    ''' the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As UserEmployeeType) As UserEmployeeType
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.UserID = Entity.UserID AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeTypeCode = Entity.EmployeeTypeCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As UserEmployeeType)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As UserEmployeeType)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As UserEmployeeType)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
