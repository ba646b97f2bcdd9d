' Connects Deduction records to the shared persistence base: the constructor stores the context,
' EntitySet reads the table through it, and FindMatchedEntity finds a stored row by its three-part
' key. The validation hooks are empty, so inserts, updates and deletes pass without extra checks.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt
Namespace Bayan.Persistence.DBContext
	Public Class DeductionPrst
		Inherits PersistenceBase(Of Deduction)
		Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
			MyBase.DataContext = pmCxt
		End Sub
		'Entity Set Property OverRides
		Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Deduction)
			Get
				Return CType(CObj(MyBase.DataContext), BayanEntities).Deductions
			End Get
		End Property
		'Entity FindMetchedObject
		Protected Overrides Function FindMatchedEntity(Entity As Deduction) As Deduction
			' A deduction is identified by cluster, property and deduction code together; for
			' example, a row with the same DeductionCode under another PropertyCode is a different
			' row and is not matched.
			Dim res = (From X In Me.EntitySet.DefaultIfEmpty
					Where (X.ClusterCode = Entity.ClusterCode) AndAlso
					(X.PropertyCode = Entity.PropertyCode) AndAlso
					(X.DeductionCode = Entity.DeductionCode)).First

			Return res
		End Function
		'Delete Entity Property OverRides
		Protected Overrides Sub ValidateDelete(ByRef Entity As Deduction)
		End Sub
		'Insert Entity Property OverRides
		Protected Overrides Sub ValidateInsert(ByRef Entity As Deduction)
		End Sub
		'Update Entity Property OverRides
		Protected Overrides Sub ValidateUpdate(ByRef Entity As Deduction)
		End Sub
	End Class 'DeductionPrst
End Namespace 'Raldano.Bayan.Persistence.DBContext
