Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for EmploymentCheckListArray records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class EmploymentChecklistArrayPrst
    Inherits PersistenceBase(Of EmploymentCheckListArray)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmploymentCheckListArray)
        Get
            Return DataContext.Set(Of EmploymentCheckListArray)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, CLCode and SessionID all equal the
    ''' given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmploymentCheckListArray) As EmploymentCheckListArray
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.CLCode = Entity.CLCode AndAlso
                                                               X.SessionID = Entity.SessionID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmploymentCheckListArray)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmploymentCheckListArray)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmploymentCheckListArray)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
