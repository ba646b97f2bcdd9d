Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeNotification records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class EmployeeNotificationPrst
    Inherits PersistenceBase(Of EmployeeNotification)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeNotification)
        Get
            Return DataContext.Set(Of EmployeeNotification)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode and NotificationID all equal the given entity's;
    ''' returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeNotification) As EmployeeNotification
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.NotificationID = Entity.NotificationID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeNotification)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeNotification)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeNotification)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
