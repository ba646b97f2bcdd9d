' Gives the inherited persistence base its TicketSector data: the constructor stores the context,
' EntitySet reads the TicketSectors set from that context, and FindMatchedEntity finds the stored
' row that carries the same codes as a given entity.
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Daltedex.Persistence.DBContext
    Public Class TicketSectorPrst
        Inherits PersistenceBase(Of TicketSector)

        Public Sub New(pmCxt As Data.Entity.DbContext)
            DataContext = pmCxt
        End Sub
        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of TicketSector)
            Get
                ' The context must be a DaltedexEntities. Any other DbContext passes the
                ' constructor but fails this cast with InvalidCastException.
                Return DirectCast(DataContext, DaltedexEntities).TicketSectors
            End Get
        End Property
        ''' <summary>
        ''' Matches on ClusterCode, PropertyCode and SectorCode together, so rows that differ in any
        ''' one code are never matched; First throws InvalidOperationException when no row matches,
        ''' instead of returning Nothing.
        ''' </summary>
        Protected Overrides Function FindMatchedEntity(Entity As TicketSector) As TicketSector
            Return (From X In EntitySet.DefaultIfEmpty
                    Where X.ClusterCode = Entity.ClusterCode AndAlso
                          X.PropertyCode = Entity.PropertyCode AndAlso
                          X.SectorCode = Entity.SectorCode).First
        End Function
        Protected Overrides Sub ValidateDelete(ByRef Entity As TicketSector)

        End Sub
        Protected Overrides Sub ValidateInsert(ByRef Entity As TicketSector)

        End Sub
        Protected Overrides Sub ValidateUpdate(ByRef Entity As TicketSector)

        End Sub
    End Class
End Namespace
