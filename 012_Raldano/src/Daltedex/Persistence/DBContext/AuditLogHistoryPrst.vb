' Lets the shared persistence base read and match AuditLogHistory rows held in a DaltedexEntities
' context. The base class calls back into EntitySet and FindMatchedEntity. The three validation
' hooks are empty, so no entity is rejected here.
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext
    Public Class AuditLogHistoryPrst
        Inherits PersistenceBase(Of AuditLogHistory)


        ''' <summary>
        ''' Must be a DaltedexEntities context, or the cast in EntitySet throws InvalidCastException.
        ''' </summary>
        Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
            ' The context is stored without a type check, so a wrong context only fails when
            ' EntitySet is first read.
            Me.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Raldano.Daltedex.Entities.AuditLogHistory)
            Get
                Return CType(Me.DataContext, DaltedexEntities).AuditLogHistories
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As Raldano.Daltedex.Entities.AuditLogHistory) As Raldano.Daltedex.Entities.AuditLogHistory
            ' Matching uses LogID alone, so the key must be set on the entity passed in, and First
            ' throws if no row carries it.
            Return Me.EntitySet.DefaultIfEmpty.First(Function(X) X.LogID = Entity.LogID)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As Raldano.Daltedex.Entities.AuditLogHistory)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Raldano.Daltedex.Entities.AuditLogHistory)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Raldano.Daltedex.Entities.AuditLogHistory)

        End Sub
    End Class
End Namespace
