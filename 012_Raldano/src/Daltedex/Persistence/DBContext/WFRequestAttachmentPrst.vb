Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for WFRequestAttachment records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class WFRequestAttachmentPrst
    Inherits PersistenceBase(Of WFRequestAttachment)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of WFRequestAttachment)
        Get
            Return DataContext.Set(Of WFRequestAttachment)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, RequestID and AttachmentID all equal
    ''' the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As WFRequestAttachment) As WFRequestAttachment
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.RequestID = Entity.RequestID AndAlso
                                                               X.AttachmentID = Entity.AttachmentID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As WFRequestAttachment)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As WFRequestAttachment)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As WFRequestAttachment)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
