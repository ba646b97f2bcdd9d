' Exposes the audit log action type rows of the Bayan Entity Framework context to the shared
' persistence base, in the same way as the attendance setup persistence. The constructor stores
' the context that EntitySet casts, and FindMatchedEntity looks up the stored row by ClusterCode
' and ActionTypeCode.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext
    Public Class AuditLogActionTypePrst
        Inherits PersistenceBase(Of AuditLogActionType)

        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            MyBase.New()
            Me.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of AuditLogActionType)
            Get
                ' The same cast rule applies: DataContext must be a BayanEntities instance, or
                ' this getter throws.
                Return CType(Me.DataContext, EntityFramework.BayanEntities).AuditLogActionTypes
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As AuditLogActionType) As AuditLogActionType
            Dim itm As AuditLogActionType = (From X In EntitySet.DefaultIfEmpty
                                          Where X.ClusterCode = Entity.ClusterCode _
                                              AndAlso X.ActionTypeCode = Entity.ActionTypeCode).First

            Return itm
        End Function

        ''' <summary>
        ''' This body is empty, so deletes, inserts and updates of action types pass here without
        ''' checks.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As AuditLogActionType)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As AuditLogActionType)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As AuditLogActionType)

        End Sub
    End Class
End Namespace
