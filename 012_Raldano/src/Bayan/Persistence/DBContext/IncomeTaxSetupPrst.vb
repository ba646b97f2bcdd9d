' Gives the shared persistence base the IncomeTaxSetup table and a lookup by cluster and property
' codes, adding no validation of its own.
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports System.Data.Entity

Namespace Bayan.Persistence.DBContext
Public Class IncomeTaxSetupPrst
    Inherits Core.Framework.Persistence.DbCxt.PersistenceBase(Of IncomeTaxSetup)

    ''' <summary>
    ''' The context is kept in DataContext, which EntitySet later casts, so it must be a
    ''' BayanEntities instance.
    ''' </summary>
    Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Raldano.Bayan.Entities.IncomeTaxSetup)
        Get
            Return CType(DataContext, BayanEntities).IncomeTaxSetups
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(ByVal Entity As Raldano.Bayan.Entities.IncomeTaxSetup) As Raldano.Bayan.Entities.IncomeTaxSetup
        ' A stored setup matches only when both its ClusterCode and PropertyCode equal the given
        ' entity's.
        Return (From X In EntitySet.DefaultIfEmpty() Where X.ClusterCode = Entity.ClusterCode And X.PropertyCode = Entity.PropertyCode).First
    End Function

    ''' <summary>
    ''' Empty body, like the insert and update hooks below, so no extra checks run.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As Raldano.Bayan.Entities.IncomeTaxSetup)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Raldano.Bayan.Entities.IncomeTaxSetup)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Raldano.Bayan.Entities.IncomeTaxSetup)

    End Sub
End Class
End Namespace
