' Gives the generic persistence base its access to Gender rows. The constructor stores the
' context, EntitySet reads that context's Genders set, and FindMatchedEntity looks up a stored
' gender by its key fields.
Imports System.Data.Linq
Imports System.Data.Entity
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext
Public Class GenderPrst
    Inherits PersistenceBase(Of Gender)

    Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
        Me.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Gender)
        Get
            Return CType(Me.DataContext, EntityFramework.BayanEntities).Genders
        End Get
    End Property

    ''' <summary>
    ''' A gender is matched on cluster code and gender code only, with no property code, unlike the
    ''' fund and grade-level lookups.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(ByVal Entity As Gender) As Gender
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.GenderCode = Entity.GenderCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Gender)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Gender)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Gender)

    End Sub

End Class

End Namespace
