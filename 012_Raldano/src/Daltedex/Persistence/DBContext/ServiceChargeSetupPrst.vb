' Gives the shared persistence base its access to service charge setups held in a DaltedexEntities
' context. EntitySet casts the stored context and returns its ServiceChargeSetups set, which
' FindMatchedEntity queries to find an entity's stored row. The validation overrides have no
' bodies, so nothing is checked here.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext
    Public Class ServiceChargeSetupPrst
        Inherits PersistenceBase(Of Entities.ServiceChargeSetup)
#Region "Psd"

        ''' <summary>
        ''' pmCxt must be a DaltedexEntities. The cast happens in EntitySet on each use, so a wrong
        ''' context type fails there, not here.
        ''' </summary>
        Public Sub New(pmCxt As Data.Entity.DbContext)
            Me.DataContext = pmCxt
        End Sub
#End Region
        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Entities.ServiceChargeSetup)
            Get
                Return CType(Me.DataContext, DaltedexEntities).ServiceChargeSetups
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As Entities.ServiceChargeSetup) As Entities.ServiceChargeSetup
            ' The key is the ClusterCode and PropertyCode pair. For example, entity C1/P2 matches
            ' the row C1/P2 but not C1/P1. With no matching row, First raises an exception rather
            ' than returning Nothing.
            FindMatchedEntity = (From X In EntitySet.DefaultIfEmpty()
                                 Where X.ClusterCode = Entity.ClusterCode _
                                 AndAlso X.PropertyCode = Entity.PropertyCode _
                                 Select X).First
            Return FindMatchedEntity
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As Entities.ServiceChargeSetup)
        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Entities.ServiceChargeSetup)
        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Entities.ServiceChargeSetup)
        End Sub

    End Class
End Namespace
