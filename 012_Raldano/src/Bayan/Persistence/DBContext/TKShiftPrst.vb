Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for TKShift records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class TKShiftPrst
    Inherits PersistenceBase(Of TKShift)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of TKShift)
        Get
            Return CType(DataContext, BayanEntities).TKShifts
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and ShiftCode all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As TKShift) As TKShift
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.ShiftCode = Entity.ShiftCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As TKShift)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TKShift)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TKShift)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
