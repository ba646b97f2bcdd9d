' Persistence for TRCostItem rows: the base class works through the TRCostItems set of the given
' context and finds stored matches by cluster, property and item code.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports System.Data.Entity

Namespace Bayan.Persistence.DBContext
Public Class TRCostItemPrst
    Inherits PersistenceBase(Of TRCostItem)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        Me.DataContext = pmCxt
    End Sub

    Protected Overloads Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Raldano.Bayan.Entities.TRCostItem)
        Get
            ' The cast throws InvalidCastException if the context given to the constructor is not
            ' a BayanEntities.
            Return CType(DataContext, BayanEntities).TRCostItems
        End Get
    End Property
    Protected Overrides Function FindMatchedEntity(ByVal Entity As Raldano.Bayan.Entities.TRCostItem) As Raldano.Bayan.Entities.TRCostItem
        ' First throws InvalidOperationException when no stored row has all three codes equal to
        ' the entity's.
        Return Me.EntitySet.Where(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.ItemCode = Entity.ItemCode).First
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Raldano.Bayan.Entities.TRCostItem)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Raldano.Bayan.Entities.TRCostItem)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Raldano.Bayan.Entities.TRCostItem)

    End Sub

End Class
End Namespace
