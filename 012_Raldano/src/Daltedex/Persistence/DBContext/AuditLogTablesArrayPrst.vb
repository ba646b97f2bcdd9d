Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for AuditLogTablesArray records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class AuditLogTablesArrayPrst
    Inherits PersistenceBase(Of AuditLogTablesArray)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of AuditLogTablesArray)
        Get
            Return DataContext.Set(Of AuditLogTablesArray)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, TableName and SessionID all equal the given entity's;
    ''' returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As AuditLogTablesArray) As AuditLogTablesArray
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.TableName = Entity.TableName AndAlso
                                                               X.SessionID = Entity.SessionID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As AuditLogTablesArray)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As AuditLogTablesArray)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As AuditLogTablesArray)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
