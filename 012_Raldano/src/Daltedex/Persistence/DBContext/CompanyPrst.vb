Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for Company records. The context passed to New must be a DaltedexEntities, or every
''' EntitySet read fails its cast.
''' </summary>
Public Class CompanyPrst
    Inherits PersistenceBase(Of Company)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Company)
        Get
            Return CType(DataContext, DaltedexEntities).Companies
        End Get
    End Property

    ''' <summary>
    ''' Matches on CompanyCode alone, without ClusterCode. First throws when nothing matches,
    ''' because DefaultIfEmpty does not make it return Nothing.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As Company) As Company
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.CompanyCode = Entity.CompanyCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Company)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Company)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Company)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
