Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for MIClassDependant records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class MIClassDependantPrst
    Inherits PersistenceBase(Of MIClassDependant)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of MIClassDependant)
        Get
            Return CType(DataContext, BayanEntities).MIClassDependants
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, MIClassCode and DependantCode all
    ''' equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As MIClassDependant) As MIClassDependant
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.MIClassCode = Entity.MIClassCode AndAlso
                                                               X.DependantCode = Entity.DependantCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As MIClassDependant)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As MIClassDependant)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As MIClassDependant)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
