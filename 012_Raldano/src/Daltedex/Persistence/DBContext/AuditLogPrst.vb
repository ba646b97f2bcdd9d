' Plugs AuditLog rows from a DaltedexEntities context into the shared persistence base. The base
' calls EntitySet for queries and FindMatchedEntity to locate the stored copy of an entity. The
' insert, update and delete validation hooks are all left empty.
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext
    Public Class AuditLogPrst
        Inherits PersistenceBase(Of AuditLog)


        ''' <summary>
        ''' Must be a DaltedexEntities context, because any other DbContext fails the cast in
        ''' EntitySet.
        ''' </summary>
        Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
            Me.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Raldano.Daltedex.Entities.AuditLog)
            Get
                ' The cast runs on every read. The set comes back as an IQueryable, so filters
                ' added to it later are translated and run by the context rather than in memory.
                Return CType(Me.DataContext, DaltedexEntities).AuditLogs
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As Raldano.Daltedex.Entities.AuditLog) As Raldano.Daltedex.Entities.AuditLog
            Return Me.EntitySet.DefaultIfEmpty.First(Function(X) X.LogID = Entity.LogID)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As Raldano.Daltedex.Entities.AuditLog)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Raldano.Daltedex.Entities.AuditLog)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Raldano.Daltedex.Entities.AuditLog)

        End Sub
    End Class
End Namespace
