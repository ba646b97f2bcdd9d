' Gives the base persistence class access to the Properties set of a BayanEntities context and
' finds a stored property by its cluster and property codes. The constructor stores the context
' and EntitySet casts it back each time it is read.
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext
    Public Class PropertyPrst
        Inherits PersistenceBase(Of [Property])

        'Constructor Auto generated

        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)

            ' The context must be a BayanEntities instance, because EntitySet casts it with
            ' DirectCast.
            Me.DataContext = pmCxt

        End Sub

        'Entity Framework EntitySet Auto generated

        Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of [Property])
            Get
                Return DirectCast(DataContext, BayanEntities).Properties
            End Get
        End Property

        'FindMatchedEntity Auto generated

        Protected Overrides Function FindMatchedEntity(ByVal Entity As [Property]) As [Property]

            ' Both codes must be equal for a match; the same pair keys the preference lookup as
            ' well.
            Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode)

        End Function

        'ValidateDelete Auto generated

        Protected Overrides Sub ValidateDelete(ByRef Entity As [Property])

        End Sub

        'ValidateInsert Auto generated

        Protected Overrides Sub ValidateInsert(ByRef Entity As [Property])

        End Sub

        'ValidateUpdate Auto generated

        Protected Overrides Sub ValidateUpdate(ByRef Entity As [Property])

        End Sub

    End Class
End Namespace
