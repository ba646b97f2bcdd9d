' Gives the shared persistence base its access to scouter setups held in a DaltedexEntities
' context. FindMatchedEntity searches the set returned by EntitySet for the stored counterpart of
' an entity. The insert, update and delete validation hooks are left empty, so the entity passes
' through them unchanged.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext
    Public Class ScouterSetupPrst
        Inherits PersistenceBase(Of Entities.ScouterSetup)
#Region "Psd"

        ''' <summary>
        ''' pmCxt must be a DaltedexEntities. The cast happens in EntitySet on each use, so a wrong
        ''' context type fails there, not here.
        ''' </summary>
        Public Sub New(pmCxt As Data.Entity.DbContext)
            Me.DataContext = pmCxt
        End Sub
#End Region
        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Entities.ScouterSetup)
            Get
                Return CType(Me.DataContext, DaltedexEntities).ScouterSetups
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As Entities.ScouterSetup) As Entities.ScouterSetup
            ' Only ClusterCode and PropertyCode are compared, so a setup is located per property
            ' within a cluster. If several rows share that pair, First returns whichever comes
            ' first, and if none does, it raises an exception.
            FindMatchedEntity = (From X In EntitySet.DefaultIfEmpty()
                                 Where X.ClusterCode = Entity.ClusterCode _
                                 AndAlso X.PropertyCode = Entity.PropertyCode _
                                 Select X).First
            Return FindMatchedEntity
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.ScouterSetup)
        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.ScouterSetup)
        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.ScouterSetup)
        End Sub

    End Class
End Namespace
