Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for TRCourseCalendar records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class TRCourseCalendarPrst
    Inherits PersistenceBase(Of TRCourseCalendar)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of TRCourseCalendar)
        Get
            Return DataContext.Set(Of TRCourseCalendar)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, CourseCalendarID, CourseCode and
    ''' InstituteCode all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As TRCourseCalendar) As TRCourseCalendar
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.CourseCalendarID = Entity.CourseCalendarID AndAlso
                                                               X.CourseCode = Entity.CourseCode AndAlso
                                                               X.InstituteCode = Entity.InstituteCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As TRCourseCalendar)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TRCourseCalendar)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TRCourseCalendar)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
