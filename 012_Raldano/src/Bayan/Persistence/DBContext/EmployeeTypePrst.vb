' Gives the generic persistence base its EmployeeType data: the constructor stores the supplied
' context, EntitySet casts that context to BayanEntities to reach its EmployeeTypes set, and
' FindMatchedEntity finds a stored row by a three-part key.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports System.Data.Entity

Namespace Bayan.Persistence.DBContext
Public Class EmployeeTypePrst
    Inherits PersistenceBase(Of EmployeeType)
#Region " constructor(s) "
    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()

        Me.DataContext = pmCxt
    End Sub
#End Region

#Region "  overrided method(s) and function(s) "
    Protected Overrides Function FindMatchedEntity(ByVal Entity As EmployeeType) As EmployeeType
        ' Rows match only when cluster, property and employee-type codes are all equal; First
        ' throws InvalidOperationException when nothing matches and returns the first of any
        ' duplicates.
        Return EntitySet.Where(Function(X) _
                                   X.ClusterCode = Entity.ClusterCode AndAlso _
                                   X.PropertyCode = Entity.PropertyCode AndAlso _
                                   X.EmployeeTypeCode = Entity.EmployeeTypeCode).First
    End Function
    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeType)

    End Sub
    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeType)

    End Sub
    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeType)

    End Sub
#End Region

#Region " Properties "
    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeType)
        Get
            ' DirectCast throws InvalidCastException if DataContext is not a BayanEntities.
            Return DirectCast(DataContext, BayanEntities).EmployeeTypes
        End Get
    End Property

#End Region
End Class
End Namespace
