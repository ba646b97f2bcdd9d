' Gives the shared persistence base access to the AuditLogFields set of a DaltedexEntities
' context, and tells it how to find the stored row that matches an AuditLogField. The base class
' drives the work. This class only supplies the set, the lookup key and three validation hooks
' that do nothing.
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext
    Public Class AuditLogFieldPrst
        Inherits PersistenceBase(Of AuditLogField)


        ''' <summary>
        ''' Must be a DaltedexEntities context, since EntitySet casts to it each time it is read.
        ''' </summary>
        Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
            Me.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Raldano.Daltedex.Entities.AuditLogField)
            Get
                Return CType(Me.DataContext, DaltedexEntities).AuditLogFields
            End Get
        End Property

        ''' <summary>
        ''' A row matches only when its ClusterCode, TableName and FieldName all equal the given
        ''' entity's, and First throws when no row does.
        ''' </summary>
        Protected Overrides Function FindMatchedEntity(Entity As Raldano.Daltedex.Entities.AuditLogField) As Raldano.Daltedex.Entities.AuditLogField
            Return Me.EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.TableName = Entity.TableName AndAlso X.FieldName = Entity.FieldName)
        End Function

        ''' <summary>
        ''' This hook is empty, as are the insert and update hooks, so no rule is checked here.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As Raldano.Daltedex.Entities.AuditLogField)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Raldano.Daltedex.Entities.AuditLogField)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Raldano.Daltedex.Entities.AuditLogField)

        End Sub
    End Class
End Namespace
