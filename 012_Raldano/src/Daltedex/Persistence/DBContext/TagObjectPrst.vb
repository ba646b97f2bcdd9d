Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for TagObject records. The context passed to New must be a DaltedexEntities, as
''' EntitySet casts to it.
''' </summary>
Public Class TagObjectPrst
    Inherits PersistenceBase(Of TagObject)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of TagObject)
        Get
            Return CType(DataContext, DaltedexEntities).TagObjects
        End Get
    End Property

    ''' <summary>
    ''' Progressive alone identifies the record. First throws when no row matches.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As TagObject) As TagObject
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.Progressive = Entity.Progressive)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As TagObject)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TagObject)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TagObject)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
