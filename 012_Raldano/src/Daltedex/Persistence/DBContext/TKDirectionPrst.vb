' Provides persistence for TKDirection records over an Entity Framework context, giving the base
' class the entity set to query and a lookup matching ClusterCode and DirectionCode together.
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Persistence.DBContext
Public Class TKDirectionPrst
	Inherits Core.Framework.Persistence.DbCxt.PersistenceBase(Of TKDirection)

	''' <summary>
	''' EntitySet reads the stored context on every access.
	''' </summary>
	Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
		DataContext = pmCxt
	End Sub

	Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of TKDirection)
		Get
			' The context given to the constructor must be a DaltedexEntities, or this cast throws
			' InvalidCastException.
			Return CType(DataContext, EntityFramework.DaltedexEntities).TKDirections
		End Get
	End Property

	Protected Overrides Function FindMatchedEntity(ByVal Entity As TKDirection) As TKDirection
		' Both codes must match. When no stored record has that pair, this throws an exception
		' rather than returning Nothing.
		Return (From X As TKDirection In EntitySet.DefaultIfEmpty
									Where X.ClusterCode = Entity.ClusterCode AndAlso X.DirectionCode = Entity.DirectionCode).First
	End Function

	Protected Overrides Sub ValidateDelete(ByRef Entity As TKDirection)

	End Sub

	Protected Overrides Sub ValidateInsert(ByRef Entity As TKDirection)

	End Sub

	Protected Overrides Sub ValidateUpdate(ByRef Entity As TKDirection)

	End Sub

End Class
End Namespace
