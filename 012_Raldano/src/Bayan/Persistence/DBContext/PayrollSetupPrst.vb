Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for PayrollSetup records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class PayrollSetupPrst
    Inherits PersistenceBase(Of PayrollSetup)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of PayrollSetup)
        Get
            Return CType(DataContext, BayanEntities).PayrollSetups
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode and PropertyCode all equal the given entity's;
    ''' returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As PayrollSetup) As PayrollSetup
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As PayrollSetup)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As PayrollSetup)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As PayrollSetup)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
