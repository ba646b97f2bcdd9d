Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for WFRequestSignature records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class WFRequestSignaturePrst
    Inherits PersistenceBase(Of WFRequestSignature)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of WFRequestSignature)
        Get
            Return CType(DataContext, BayanEntities).WFRequestSignatures
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, RequestID and SignatureNumber all equal the given entity's; returns
    ''' Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As WFRequestSignature) As WFRequestSignature
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.RequestID = Entity.RequestID AndAlso
                                                               X.SignatureNumber = Entity.SignatureNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As WFRequestSignature)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As WFRequestSignature)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As WFRequestSignature)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
