' Lets PersistenceBase work with the WorkPermits set of a DaltedexEntities context. The context
' passed to the constructor is cast in EntitySet to reach the set. FindMatchedEntity then selects
' the single permit that has the entity's cluster, property and permit codes.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Persistence.Persistence
Imports System.Data.Entity

Namespace Daltedex.Persistence.DBContext
Public Class WorkPermitPrst
    Inherits PersistenceBase(Of WorkPermit)

#Region " Constructors "

    ''' <summary>
    ''' pmCxt must be a DaltedexEntities instance, because EntitySet casts it to that type and fails
    ''' with an InvalidCastException for any other DbContext.
    ''' </summary>
    Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
        Me.DataContext = pmCxt
    End Sub

#End Region

#Region " Properties "

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of WorkPermit)
        Get
            ' The cast runs at query time, so a non-DaltedexEntities context fails here on the
            ' first query.
            Return CType(Me.DataContext, DaltedexEntities).WorkPermits
        End Get
    End Property

#End Region

#Region " Methods "

    Protected Overrides Function FindMatchedEntity(ByVal Entity As Entities.WorkPermit) As Entities.WorkPermit
        ' Unlike the setup lookups, this one adds WorkPermitCode to the key, so many permits can
        ' share a cluster and property. For example, ClusterCode C1, PropertyCode P1 and
        ' WorkPermitCode W2 match only the W2 row. If nothing matches, First throws
        ' InvalidOperationException.
        Return (From X In Me.EntitySet.DefaultIfEmpty
                Where
                    (X.ClusterCode = Entity.ClusterCode) AndAlso
                    (X.PropertyCode = Entity.PropertyCode) AndAlso (X.WorkPermitCode = Entity.WorkPermitCode)).First
    End Function

#Region "Custom Validations"

    ''' <summary>
    ''' No permit-specific rules are enforced. ByRef would allow an override to swap the entity
    ''' instance.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.WorkPermit)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.WorkPermit)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.WorkPermit)

    End Sub

#End Region

#End Region

End Class
End Namespace
