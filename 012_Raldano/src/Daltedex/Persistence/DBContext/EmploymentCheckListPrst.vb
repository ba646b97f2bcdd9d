Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for EmploymentCheckList records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class EmploymentCheckListPrst
    Inherits PersistenceBase(Of EmploymentCheckList)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmploymentCheckList)
        Get
            Return DataContext.Set(Of EmploymentCheckList)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and CLCode all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmploymentCheckList) As EmploymentCheckList
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.CLCode = Entity.CLCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmploymentCheckList)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmploymentCheckList)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmploymentCheckList)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
