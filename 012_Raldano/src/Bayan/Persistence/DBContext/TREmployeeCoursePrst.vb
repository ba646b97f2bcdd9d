Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for TREmployeeCours records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class TREmployeeCoursePrst
    Inherits PersistenceBase(Of TREmployeeCours)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of TREmployeeCours)
        Get
            Return CType(DataContext, BayanEntities).TREmployeeCourses
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, EmployeeNumber and CourseCalendarID all equal the given entity's; returns
    ''' Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As TREmployeeCours) As TREmployeeCours
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.CourseCalendarID = Entity.CourseCalendarID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As TREmployeeCours)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TREmployeeCours)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TREmployeeCours)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
