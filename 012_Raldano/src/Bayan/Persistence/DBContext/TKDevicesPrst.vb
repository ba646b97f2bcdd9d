Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for TKDevice records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class TKDevicesPrst
    Inherits PersistenceBase(Of TKDevice)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of TKDevice)
        Get
            Return DataContext.Set(Of TKDevice)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode and DeviceNumber all equal the given entity's;
    ''' returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As TKDevice) As TKDevice
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.DeviceNumber = Entity.DeviceNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As TKDevice)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TKDevice)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TKDevice)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
