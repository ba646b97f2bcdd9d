' Connects the generic PersistenceBase workflow to the WFRequestTypeSetups set of a
' DaltedexEntities context. The constructor keeps the context, EntitySet casts it each time the
' set is read, and FindMatchedEntity uses that set to look up the stored row that has the given
' entity's ClusterCode and PropertyCode.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity
Namespace Daltedex.Persistence.DBContext
Public Class WFRequestTypeSetupPrst
    Inherits PersistenceBase(Of WFRequestTypeSetup)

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

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of WFRequestTypeSetup)
        Get
            ' The cast runs on every read and not in the constructor, so passing the wrong context
            ' type only fails the first time the set is queried.
            Return CType(Me.DataContext, DaltedexEntities).WFRequestTypeSetups
        End Get
    End Property

#End Region

#Region " Methods "

    Protected Overrides Function FindMatchedEntity(ByVal Entity As Entities.WFRequestTypeSetup) As Entities.WFRequestTypeSetup
        ' ClusterCode and PropertyCode together act as the lookup key. First throws
        ' InvalidOperationException when no row matches. If several rows match, the one returned
        ' depends on the order the database gives.
        Return (From X In Me.EntitySet.DefaultIfEmpty
                Where
                    (X.ClusterCode = Entity.ClusterCode) AndAlso
                    (X.PropertyCode = Entity.PropertyCode)).First
    End Function

#Region "Custom Validations"

    ''' <summary>
    ''' None of these hooks adds rules. ByRef would let an override replace the caller's entity
    ''' reference.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.WFRequestTypeSetup)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.WFRequestTypeSetup)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.WFRequestTypeSetup)

    End Sub

#End Region

#End Region

End Class
End Namespace
