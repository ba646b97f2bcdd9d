' Stores and retrieves ExternalInterfaceType rows via PersistenceBase, reading them from the
' BayanEntities context given to the constructor. A row is matched on a two-part code key. Insert,
' update and delete run with no added checks.
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity

Namespace Bayan.Persistence.DBContext
Public Class ExternalInterfaceTypePrst
    Inherits PersistenceBase(Of ExternalInterfaceType)

    Public Sub New(pmCxt As System.Data.Entity.DbContext)
        ' The context must be a BayanEntities instance, because EntitySet casts it to that type
        ' and the cast fails for any other context.
        MyBase.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of ExternalInterfaceType)
        Get
            Return CType(MyBase.DataContext, EntityFramework.BayanEntities).ExternalInterfaceTypes
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(Entity As ExternalInterfaceType) As ExternalInterfaceType
        ' Unlike ExternalInterface there is no property code, so the match uses only cluster code
        ' and interface type code; First throws when no row matches.
        Dim de = From oe In Me.EntitySet.DefaultIfEmpty()
                 Where oe.ClusterCode = Entity.ClusterCode AndAlso oe.InterfaceTypeCode = Entity.InterfaceTypeCode

        Return de.First
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As ExternalInterfaceType)
        ' NOTHING TO CHECK BEFORE DELETE
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As ExternalInterfaceType)
        ' NOTHING TO CHECK BEFORE INSERT
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As ExternalInterfaceType)
        ' NOTHING TO CHECK BEFORE UPDATE
    End Sub
End Class
End Namespace
