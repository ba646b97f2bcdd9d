' Gives the shared persistence base access to the MIClass rows of a BayanEntities context, and
' finds the stored row for an entity by its cluster, property and class codes.
Imports System.Data.Entity
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
    Public Class MIClassPrst
        Inherits PersistenceBase(Of MIClass)

        Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
            ' The context passed in must be a BayanEntities instance, because EntitySet casts it
            ' on every access.
            DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of MIClass)
            Get
                Return CType(DataContext, BayanEntities).MIClasses
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As MIClass) As MIClass
            ' A row matches only when all three codes are equal; when none does, First throws
            ' instead of returning Nothing.
            Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                        X.PropertyCode = Entity.PropertyCode AndAlso
                        X.MIClassCode = Entity.MIClassCode)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As MIClass)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As MIClass)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As MIClass)

        End Sub

    End Class
End Namespace
