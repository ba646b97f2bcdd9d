Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for TKShiftBreak records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class TKShiftBreakPrst
    Inherits PersistenceBase(Of TKShiftBreak)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of TKShiftBreak)
        Get
            Return CType(DataContext, BayanEntities).TKShiftBreaks
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, ShiftCode and BreakNumber all equal
    ''' the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As TKShiftBreak) As TKShiftBreak
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.ShiftCode = Entity.ShiftCode AndAlso
                                                               X.BreakNumber = Entity.BreakNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As TKShiftBreak)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TKShiftBreak)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TKShiftBreak)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
