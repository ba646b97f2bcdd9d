Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for ContractType records. The context passed to New must be a DaltedexEntities, as
''' EntitySet casts to it.
''' </summary>
Public Class ContractTypePrst
    Inherits PersistenceBase(Of ContractType)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of ContractType)
        Get
            Return CType(DataContext, DaltedexEntities).ContractTypes
        End Get
    End Property

    ''' <summary>
    ''' A record matches only when cluster, property and contract codes all agree. With no match
    ''' First throws, and with several, no ordering decides which one is returned.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As ContractType) As ContractType
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode _
                                                              AndAlso X.PropertyCode = Entity.PropertyCode _
                                                              AndAlso X.ContractCode = Entity.ContractCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As ContractType)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As ContractType)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As ContractType)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
