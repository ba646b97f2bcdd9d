' The Daltedex line's ExternalInterfacePrst, as the Bayan line's (012 Bayan/Persistence/DBContext/ExternalInterfacePrst.vb).
Imports Raldano.Daltedex.Entities
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity

Namespace Daltedex.Persistence.DBContext
''' <summary>
''' Persistence for external interfaces. The context passed in must be a DaltedexEntities, or the cast
''' in EntitySet fails.
''' </summary>
Public Class ExternalInterfacePrst
    Inherits PersistenceBase(Of ExternalInterface)

    Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
        MyBase.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of ExternalInterface)
        Get
            Return MyBase.DataContext.Set(Of ExternalInterface)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when its cluster, property and interface codes all equal the given
    ''' entity's. There is no ordering, so First takes whichever match comes back first.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As ExternalInterface) As ExternalInterface
        Dim de = From oe In Me.EntitySet.DefaultIfEmpty()
                 Where oe.ClusterCode = Entity.ClusterCode AndAlso oe.PropertyCode = Entity.PropertyCode AndAlso oe.InterfaceCode = Entity.InterfaceCode

        Return de.First
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As ExternalInterface)
        ' NOTHING TO CHECK BEFORE DELETE
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As ExternalInterface)
        ' NOTHING TO CHECK BEFORE INSERT
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As ExternalInterface)
        ' NOTHING TO CHECK BEFORE UPDATE
    End Sub
End Class
End Namespace
