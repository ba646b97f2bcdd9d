' Supplies the shared persistence base with hire source rows from the HireSources set of a
' BayanEntities context, and matches one by its cluster, property and hire source codes.
Imports Raldano.Bayan.Entities.Enumerations
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
Public Class HireSourcePrst : Inherits PersistenceBase(Of HireSource)


    ''' <summary>
    ''' The context is stored in DataContext and must be a BayanEntities, since EntitySet casts it
    ''' each time it is read.
    ''' </summary>
    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        Me.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of HireSource)
        Get
            Return CType(DataContext, BayanEntities).HireSources
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(Entity As HireSource) As HireSource
        ' The lookup needs the cluster, property and hire source codes to be equal together, so a
        ' code reused under another property is a different row.
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso  X.HireSourceCode = Entity.HireSourceCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As HireSource)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As HireSource)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As HireSource)

    End Sub
End Class
End Namespace
