Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext
''' <summary>
''' Persistence for CourseTitle records. EntitySet casts the context to DaltedexEntities, so New must
''' receive one.
''' </summary>
Public Class CourseTitlePrst
    Inherits PersistenceBase(Of Entities.CourseTitle)


    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Entities.CourseTitle)
        Get

            Return CType(DataContext, DaltedexEntities).CourseTitles

        End Get
    End Property

    ''' <summary>
    ''' Reads through DataContext.Set rather than EntitySet, so this lookup needs no cast. First
    ''' throws when no row shares the Progressive.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As Entities.CourseTitle) As Entities.CourseTitle
        'Supposed Entity has at least a single key 
        Return DataContext.Set(Of Entities.CourseTitle).DefaultIfEmpty.First(Function(X) X.Progressive = Entity.Progressive)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.CourseTitle)
        'Validate Delete Business Rules
    End Sub
    Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.CourseTitle)
        'Validate Insert Business Rules
    End Sub
    Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.CourseTitle)
        'Validate Update Business Rules
    End Sub
End Class
End Namespace
