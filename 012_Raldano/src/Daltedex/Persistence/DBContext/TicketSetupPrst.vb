' Gives the inherited persistence base its TicketSetup data: the constructor stores the context,
' EntitySet reads the TicketSetups set from that context, and FindMatchedEntity finds the stored
' row by cluster and property code.
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Daltedex.Persistence.DBContext
    Public Class TicketSetupPrst
        Inherits PersistenceBase(Of TicketSetup)

        Public Sub New(pmCxt As Data.Entity.DbContext)
            DataContext = pmCxt
        End Sub
        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of TicketSetup)
            Get
                ' Any DbContext that is not a DaltedexEntities fails this cast.
                Return DirectCast(DataContext, DaltedexEntities).TicketSetups
            End Get
        End Property
        ''' <summary>
        ''' Matches on ClusterCode and PropertyCode only, with no SectorCode as in the sector
        ''' lookup; if several rows share both codes First returns one of them, and with none it
        ''' throws InvalidOperationException.
        ''' </summary>
        Protected Overrides Function FindMatchedEntity(Entity As TicketSetup) As TicketSetup
            Return (From X In EntitySet.DefaultIfEmpty
                    Where X.ClusterCode = Entity.ClusterCode AndAlso
                          X.PropertyCode = Entity.PropertyCode).First
        End Function
        Protected Overrides Sub ValidateDelete(ByRef Entity As TicketSetup)

        End Sub
        Protected Overrides Sub ValidateInsert(ByRef Entity As TicketSetup)

        End Sub
        Protected Overrides Sub ValidateUpdate(ByRef Entity As TicketSetup)

        End Sub
    End Class
End Namespace
