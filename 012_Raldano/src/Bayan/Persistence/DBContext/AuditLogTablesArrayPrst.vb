' Provides persistence for audit-log table rows by binding the generic base to the
' AuditLogTablesArrays set, where a row is identified by cluster code, table name and session ID
' together.
Imports System.Data.Entity

Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext
Public Class AuditLogTablesArrayPrst
    Inherits PersistenceBase(Of AuditLogTablesArray)
   Sub New(ByVal pmCxt As Data.Entity.DbContext)
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As IQueryable(Of AuditLogTablesArray)
        Get
            ' The context passed to the constructor must be a BayanEntities, or this cast throws
            ' InvalidCastException.
            Return CType(DataContext, BayanEntities).AuditLogTablesArrays
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(ByVal Entity As AuditLogTablesArray) As AuditLogTablesArray
        ' First throws if no row has all three key values equal to the given entity's.
        Return ( _
        From X In EntitySet.DefaultIfEmpty() _
        Where _
        (X.ClusterCode = Entity.ClusterCode) And (X.TableName = Entity.TableName) And (X.SessionID = Entity.SessionID) _
        ).First
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As AuditLogTablesArray)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As AuditLogTablesArray)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As AuditLogTablesArray)
    End Sub

End Class
End Namespace
