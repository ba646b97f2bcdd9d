' Supplies the shared persistence base with hire point rows from the HirePoints set of a
' BayanEntities context, and matches one by its cluster, property and HirePointsCode values.
Imports Raldano.Bayan.Entities.Enumerations
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
Public Class HirePointPrst : Inherits PersistenceBase(Of HirePoint)


    ''' <summary>
    ''' The context is stored in DataContext and must be a BayanEntities, since EntitySet casts it
    ''' each time it is read.
    ''' </summary>
    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        Me.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of HirePoint)
        Get
            Return CType(DataContext, BayanEntities).HirePoints
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(Entity As HirePoint) As HirePoint
        ' The lookup needs the cluster code, property code and HirePointsCode to be equal
        ' together, so a code reused under another property is a different row.
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso  X.HirePointsCode = Entity.HirePointsCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As HirePoint)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As HirePoint)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As HirePoint)

    End Sub
End Class
End Namespace
