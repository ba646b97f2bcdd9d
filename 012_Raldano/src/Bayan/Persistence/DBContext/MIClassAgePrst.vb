Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for MIClassAge records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class MIClassAgePrst
    Inherits PersistenceBase(Of MIClassAge)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MIClassAge)
        Get
            Return CType(DataContext, BayanEntities).MIClassAges
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, MIClassCode, AgeLimit and ServiceYears
    ''' all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MIClassAge) As MIClassAge
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.MIClassCode = Entity.MIClassCode AndAlso
                                                               X.AgeLimit = Entity.AgeLimit AndAlso
                                                               X.ServiceYears = Entity.ServiceYears)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MIClassAge)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MIClassAge)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MIClassAge)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
