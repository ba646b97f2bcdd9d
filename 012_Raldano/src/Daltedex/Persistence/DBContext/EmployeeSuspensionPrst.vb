Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeSuspension records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class EmployeeSuspensionPrst
    Inherits PersistenceBase(Of EmployeeSuspension)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeSuspension)
        Get
            Return DataContext.Set(Of EmployeeSuspension)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and SuspensionID all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeSuspension) As EmployeeSuspension
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.SuspensionID = Entity.SuspensionID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeSuspension)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeSuspension)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeSuspension)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
