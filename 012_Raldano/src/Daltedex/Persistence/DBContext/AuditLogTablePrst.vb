' Supplies the shared persistence base with the AuditLogTables set of a DaltedexEntities context
' and the rule for matching a stored AuditLogTable. Control stays in the base class. This class
' answers its calls for the set, the match and the validation hooks, and the hooks do nothing.
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext
    Public Class AuditLogTablePrst
        Inherits PersistenceBase(Of AuditLogTable)


        ''' <summary>
        ''' Must be a DaltedexEntities context, since EntitySet casts to it whenever it is read.
        ''' </summary>
        Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
            Me.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Raldano.Daltedex.Entities.AuditLogTable)
            Get
                Return CType(Me.DataContext, DaltedexEntities).AuditLogTables
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As Raldano.Daltedex.Entities.AuditLogTable) As Raldano.Daltedex.Entities.AuditLogTable
            ' The key is ClusterCode plus TableName, the same pair AuditLogFieldPrst uses without
            ' FieldName, and First throws when no row has both.
            Return Me.EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.TableName = Entity.TableName)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As Raldano.Daltedex.Entities.AuditLogTable)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Raldano.Daltedex.Entities.AuditLogTable)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Raldano.Daltedex.Entities.AuditLogTable)

        End Sub
    End Class
End Namespace
