Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for Country records. The context passed to New must be a DaltedexEntities, as
''' EntitySet casts to it.
''' </summary>
Public Class CountryPrst
    Inherits PersistenceBase(Of Country)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Country)
        Get
            Return CType(DataContext, DaltedexEntities).Countries
        End Get
    End Property

    ''' <summary>
    ''' A CountryCode matches only within the same ClusterCode. First throws when no record matches,
    ''' because DefaultIfEmpty does not make it return Nothing.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As Country) As Country
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode _
                                                              AndAlso X.CountryCode = Entity.CountryCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Country)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Country)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Country)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
