Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for AuditLogTable records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class AuditLogTablePrst
    Inherits PersistenceBase(Of AuditLogTable)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of AuditLogTable)
        Get
            Return DataContext.Set(Of AuditLogTable)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode and TableName all equal the given entity's; returns
    ''' Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As AuditLogTable) As AuditLogTable
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.TableName = Entity.TableName)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As AuditLogTable)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As AuditLogTable)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As AuditLogTable)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
