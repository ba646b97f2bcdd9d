' Supplies the generic persistence base with the EmployeeState set of a BayanEntities context and
' with the key for finding an entity's stored copy.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext

    Public Class EmployeeStatePrst
		Inherits PersistenceBase(Of EmployeeState)

		''' <summary>
		''' The context passed in must be a BayanEntities instance, because EntitySet casts it to
		''' that type.
		''' </summary>
		Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
            MyBase.New()
            Me.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeState)
			Get
				Return (CType(MyBase.DataContext, BayanEntities)).EmployeeStates
			End Get
		End Property

		''' <summary>
		''' A stored state matches only when both its ClusterCode and EmployeeStateCode equal the
		''' given entity's.
		''' </summary>
		Protected Overrides Function FindMatchedEntity(ByVal Entity As EmployeeState) As EmployeeState

            Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode _
                                                      AndAlso X.EmployeeStateCode = Entity.EmployeeStateCode)

        End Function

        ''' <summary>
        ''' The delete, insert and update hooks add no checks for this entity.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeState)
        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeState)
        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeState)
        End Sub
    End Class

End Namespace
