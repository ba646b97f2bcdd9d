' Supplies the persistence base with access to DegreesArray records in the Bayan Entity Framework
' context, and identifies an existing record by a three-part key of cluster code, session ID and
' degree code.
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext
Public Class DegreesArrayPrst
    Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of DegreesArray)


    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        DataContext = pmCxt
    End Sub


    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of DegreesArray)
        Get
            Return DirectCast(DataContext, Entityframework.BayanEntities).DegreesArrays
        End Get
    End Property
    Protected Overrides Function FindMatchedEntity(ByVal Entity As DegreesArray) As DegreesArray

        ' All three key fields must equal those of the given entity. First throws rather than
        ' returning Nothing when no stored row matches.
        Return (From X In EntitySet.DefaultIfEmpty
                   Where X.ClusterCode = Entity.ClusterCode And
                       X.SessionID = Entity.SessionID And
                       X.DegreeCode = Entity.DegreeCode).First


    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As DegreesArray)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As DegreesArray)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As DegreesArray)

    End Sub

End Class
End Namespace
