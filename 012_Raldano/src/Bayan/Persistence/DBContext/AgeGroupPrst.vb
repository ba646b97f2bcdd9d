' Gives the shared persistence base access to AgeGroup rows through a supplied DbContext. The
' constructor stores the context, EntitySet reads the AgeGroups set from it, and FindMatchedEntity
' finds a stored row by its three codes. The validation hooks add no checks.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Persistence.DBContext
Imports System.Data.Entity

Namespace Bayan.Persistence.DBContext
Public Class AgeGroupPrst
    Inherits PersistenceBase(Of AgeGroup)

    ''' <summary>
    ''' The context must be a BayanEntities, because EntitySet casts DataContext to that type.
    ''' </summary>
    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As IQueryable(Of AgeGroup)
        Get
            Return CType(DataContext, BayanEntities).AgeGroups
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(ByVal Entity As AgeGroup) As AgeGroup
        ' A row matches only when ClusterCode, PropertyCode and AgeGroupCode all equal the given
        ' entity's values.
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.AgeGroupCode = Entity.AgeGroupCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As AgeGroup)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As AgeGroup)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As AgeGroup)
    End Sub

End Class
End Namespace
