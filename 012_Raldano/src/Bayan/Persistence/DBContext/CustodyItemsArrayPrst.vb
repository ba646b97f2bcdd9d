' Connects CustodyItemsArray records to the shared persistence base. The constructor stores the
' context, EntitySet reads the table through it, and FindMatchedEntity finds the stored row with
' the same composite key. The insert, update and delete validation hooks are empty, so no extra
' checks run.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt
Namespace Bayan.Persistence.DBContext
	Public Class CustodyItemsArrayPrst
		Inherits PersistenceBase(Of CustodyItemsArray)
		Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
			' The context must be a BayanEntities instance, because EntitySet casts it to that
			' type and the cast fails for any other context.
			MyBase.DataContext = pmCxt
		End Sub
		'Entity Set Property OverRides
		Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of CustodyItemsArray)
			Get
				Return CType(CObj(MyBase.DataContext), BayanEntities).CustodyItemsArrays
			End Get
		End Property
		'Entity FindMetchedObject
		Protected Overrides Function FindMatchedEntity(Entity As CustodyItemsArray) As CustodyItemsArray
			' All three keys must match, so a row with the same ClusterCode and SessionID but a
			' different CustItemCode is not returned.
			Dim res = (From X In Me.EntitySet.DefaultIfEmpty
					Where (X.ClusterCode = Entity.ClusterCode) AndAlso
					(X.SessionID = Entity.SessionID) AndAlso
					(X.CustItemCode = Entity.CustItemCode)).First

			Return res
		End Function
		'Delete Entity Property OverRides
		Protected Overrides Sub ValidateDelete(ByRef Entity As CustodyItemsArray)
		End Sub
		'Insert Entity Property OverRides
		Protected Overrides Sub ValidateInsert(ByRef Entity As CustodyItemsArray)
		End Sub
		'Update Entity Property OverRides
		Protected Overrides Sub ValidateUpdate(ByRef Entity As CustodyItemsArray)
		End Sub
	End Class 'CustodyItemsArrayPrst
End Namespace 'Raldano.Bayan.Persistence.DBContext
