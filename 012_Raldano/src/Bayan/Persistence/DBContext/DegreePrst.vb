' Gives the shared persistence base its data access for Degree records, exposing the Degrees set
' of the Bayan Entity Framework context and locating a stored degree by its cluster code and
' degree code.
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext
Public Class DegreePrst
    Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of Degree)


    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        ' The context must really be a BayanEntities, because EntitySet casts it with DirectCast
        ' and any other DbContext throws InvalidCastException there.
        DataContext = pmCxt
    End Sub


    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Degree)
        Get
            Return DirectCast(DataContext, Entityframework.BayanEntities).Degrees
        End Get
    End Property
    Protected Overrides Function FindMatchedEntity(ByVal Entity As Degree) As Degree

        Return (From X In EntitySet.DefaultIfEmpty
                   Where X.ClusterCode = Entity.ClusterCode And
                       X.DegreeCode = Entity.DegreeCode).First


    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Degree)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Degree)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Degree)

    End Sub

End Class
End Namespace
