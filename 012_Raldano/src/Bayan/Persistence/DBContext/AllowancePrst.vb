' Lets the shared persistence base read and match Allowance rows in a supplied DbContext. The
' constructor keeps the context in DataContext, EntitySet takes the Allowances set from it, and
' FindMatchedEntity picks a row by its cluster, property and allowance codes.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Persistence.DBContext
Imports System.Data.Entity

Namespace Bayan.Persistence.DBContext
Public Class AllowancePrst
    Inherits PersistenceBase(Of Allowance)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As IQueryable(Of Allowance)
        Get
            ' CType raises InvalidCastException if the context given to the constructor is not a
            ' BayanEntities.
            Return CType(DataContext, BayanEntities).Allowances
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(ByVal Entity As Allowance) As Allowance
        ' First keeps only a row whose ClusterCode, PropertyCode and AllowanceCode all equal the
        ' given entity's.
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.AllowanceCode = Entity.AllowanceCode)
    End Function

    ''' <summary>
    ''' These three overrides are empty, so deletes, inserts and updates of Allowance get no extra
    ''' checks here.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As Allowance)
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Allowance)
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Allowance)
    End Sub

End Class
End Namespace
