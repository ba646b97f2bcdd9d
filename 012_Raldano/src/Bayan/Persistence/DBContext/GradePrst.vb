' Supplies the shared persistence base with grade rows from the Grades set of a BayanEntities
' context, and matches a grade by its cluster, property and grade codes.
Imports Raldano.Bayan.Entities.Enumerations
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
Public Class GradePrst : Inherits PersistenceBase(Of Grade)


    ''' <summary>
    ''' The context is kept in DataContext and must be a BayanEntities, because EntitySet casts it
    ''' on every read.
    ''' </summary>
    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        Me.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Grade)
        Get
            Return CType(DataContext, BayanEntities).Grades
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(Entity As Grade) As Grade
        ' All three codes must match, so equal grade codes under another cluster or property are
        ' told apart.
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso  X.GradeCode = Entity.GradeCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Grade)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Grade)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Grade)

    End Sub
End Class
End Namespace
