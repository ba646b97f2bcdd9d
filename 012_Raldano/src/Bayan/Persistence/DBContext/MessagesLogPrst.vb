Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for MessagesLog records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class MessagesLogPrst
    Inherits PersistenceBase(Of MessagesLog)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MessagesLog)
        Get
            Return DataContext.Set(Of MessagesLog)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, EmployeeNumber, MessageTypeCode and
    ''' MessageID all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MessagesLog) As MessagesLog
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.MessageTypeCode = Entity.MessageTypeCode AndAlso
                                                               X.MessageID = Entity.MessageID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MessagesLog)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MessagesLog)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MessagesLog)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
