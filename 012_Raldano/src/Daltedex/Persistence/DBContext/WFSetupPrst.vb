' Gives PersistenceBase access to the WFSetups set of a DaltedexEntities context and finds
' existing workflow setup rows. The stored context is cast back to DaltedexEntities whenever
' EntitySet is read. FindMatchedEntity filters that set by cluster and property to find the row
' that corresponds to an incoming entity.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Persistence.Persistence
Imports System.Data.Entity

Namespace Daltedex.Persistence.DBContext
Public Class WFSetupPrst
    Inherits PersistenceBase(Of WFSetup)

#Region " Constructors "

    ''' <summary>
    ''' pmCxt must be a DaltedexEntities instance, because the cast in EntitySet fails for any other
    ''' DbContext.
    ''' </summary>
    Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
        Me.DataContext = pmCxt
    End Sub

#End Region

#Region " Properties "

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of WFSetup)
        Get
            ' Each access goes through this cast, so a context of another type throws here and not
            ' when the object is constructed.
            Return CType(Me.DataContext, DaltedexEntities).WFSetups
        End Get
    End Property

#End Region

#Region " Methods "

    Protected Overrides Function FindMatchedEntity(ByVal Entity As Entities.WFSetup) As Entities.WFSetup
        ' Exactly one row is found only when a single row has both codes. Otherwise First throws
        ' on zero matches or returns one unordered match.
        Return (From X In Me.EntitySet.DefaultIfEmpty
                Where
                    (X.ClusterCode = Entity.ClusterCode) AndAlso
                    (X.PropertyCode = Entity.PropertyCode)).First
    End Function

#Region "Custom Validations"

    ''' <summary>
    ''' All three hooks are empty, so WFSetup has no checks of its own here.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.WFSetup)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.WFSetup)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.WFSetup)

    End Sub

#End Region

#End Region

End Class
End Namespace
