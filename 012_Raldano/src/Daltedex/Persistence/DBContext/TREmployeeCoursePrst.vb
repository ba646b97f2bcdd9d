Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for TREmployeeCours records (an employee's place on a scheduled course).
''' </summary>
Public Class TREmployeeCoursePrst
    Inherits PersistenceBase(Of TREmployeeCours)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of TREmployeeCours)
        Get
            Return DataContext.Set(Of TREmployeeCours)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when cluster, property, employee and course calendar all agree;
    ''' returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As TREmployeeCours) As TREmployeeCours
        Return EntitySet.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                    X.PropertyCode = Entity.PropertyCode AndAlso
                                                    X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                    X.CourseCalendarID = Entity.CourseCalendarID)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As TREmployeeCours)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TREmployeeCours)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TREmployeeCours)
    End Sub
End Class

End Namespace
