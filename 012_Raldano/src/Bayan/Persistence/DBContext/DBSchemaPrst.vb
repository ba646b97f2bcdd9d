' Connects DBSchema records to the shared persistence base: the constructor stores the context,
' EntitySet reads the table through it, and FindMatchedEntity finds a stored row by cluster code
' alone. The validation hooks are empty.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt
Namespace Bayan.Persistence.DBContext
	Public Class DBSchemaPrst
		Inherits PersistenceBase(Of DBSchema)
		Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
			MyBase.DataContext = pmCxt
		End Sub
		'Entity Set Property OverRides
		Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of DBSchema)
			Get
				Return CType(CObj(MyBase.DataContext), BayanEntities).DBSchemas
			End Get
		End Property
		'Entity FindMetchedObject
		Protected Overrides Function FindMatchedEntity(Entity As DBSchema) As DBSchema
			' Only ClusterCode is compared and no ordering is given, so if several rows share a
			' cluster code, First returns whichever one the query yields first.
			Dim res = (From X In Me.EntitySet.DefaultIfEmpty
					Where (X.ClusterCode = Entity.ClusterCode)).First

			Return res
		End Function
		'Delete Entity Property OverRides
		Protected Overrides Sub ValidateDelete(ByRef Entity As DBSchema)
		End Sub
		'Insert Entity Property OverRides
		Protected Overrides Sub ValidateInsert(ByRef Entity As DBSchema)
		End Sub
		'Update Entity Property OverRides
		Protected Overrides Sub ValidateUpdate(ByRef Entity As DBSchema)
		End Sub
	End Class 'DBSchemaPrst
End Namespace 'Raldano.Bayan.Persistence.DBContext
