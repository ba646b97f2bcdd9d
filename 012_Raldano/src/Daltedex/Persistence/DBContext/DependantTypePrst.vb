' Stores and looks up DependantType rows through PersistenceBase. It supplies the DaltedexEntities
' set and a match rule keyed on the cluster and type codes. DataContext must be set in the
' constructor before any base operation reads EntitySet. The validation hooks accept everything.
Imports Raldano.Daltedex.Entities
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity
Imports Raldano.Daltedex.Persistence



Namespace Daltedex.Persistence.DBContext
Public Class DependantTypePrst
    Inherits DbCxt.PersistenceBase(Of DependantType)


    ''' <summary>
    ''' pmCxt must be a DaltedexEntities, because EntitySet casts DataContext to that type and the
    ''' cast throws otherwise.
    ''' </summary>
    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.new()
        Me.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of DependantType)
        Get
            Return CType(Me.DataContext, DaltedexEntities).DependantTypes
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(ByVal Entity As DependantType) As DependantType
        ' ClusterCode plus DependantTypeCode identify a row here, with no session part. When no
        ' row matches, First throws rather than returning Nothing.
        Return Me.EntitySet.DefaultIfEmpty().First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.DependantTypeCode = Entity.DependantTypeCode)
    End Function

    ''' <summary>
    ''' Left empty, so deletes, inserts and updates go through with no checks.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As DependantType)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As DependantType)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As DependantType)

    End Sub
End Class
End Namespace
