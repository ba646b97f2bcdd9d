Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for PublicHoliday records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class PublicHolidayPrst
    Inherits PersistenceBase(Of PublicHoliday)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of PublicHoliday)
        Get
            Return DataContext.Set(Of PublicHoliday)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode and StartDate all equal the given
    ''' entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As PublicHoliday) As PublicHoliday
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.StartDate = Entity.StartDate)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As PublicHoliday)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As PublicHoliday)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As PublicHoliday)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
