' Two persistence classes adapt a shared PersistenceBase to the ClusterPreference and Cluster sets
' of one Entity Framework context. Each constructor stores the given context in the base
' DataContext, and EntitySet casts that context to DaltedexEntities to reach the matching set.
' FindMatchedEntity finds the stored row for an incoming entity by ClusterCode alone. The
' validation hooks contain no checks.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity


Namespace Daltedex.Persistence.DBContext


    Public Class ClusterPreferencePrst
        Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of ClusterPreference)

        ''' <summary>
        ''' The context must be a DaltedexEntities, because EntitySet casts it and throws
        ''' InvalidCastException otherwise.
        ''' </summary>
        Public Sub New(pmCxt As Data.Entity.DbContext)

            ' The cast to DaltedexEntities happens later in EntitySet, so a context of another
            ' type is accepted here and only fails when EntitySet is first read.
            MyBase.DataContext = pmCxt

        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of ClusterPreference)
            Get
                Return CType(DataContext, DaltedexEntities).ClusterPreferences
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As ClusterPreference) As ClusterPreference
            ' Only ClusterCode is compared, so two entities with equal codes count as the same row
            ' whatever their other values.
            Return Me.EntitySet.DefaultIfEmpty.First(Function(x) x.ClusterCode = Entity.ClusterCode)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As ClusterPreference)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As ClusterPreference)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As ClusterPreference)

        End Sub

    End Class

    Public Class ClusterPrst
        Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of Cluster)

        ''' <summary>
        ''' The context must likewise be a DaltedexEntities.
        ''' </summary>
        Public Sub New(pmCxt As Data.Entity.DbContext)

            MyBase.DataContext = pmCxt

        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Cluster)
            Get
                ' The cast happens on every read of EntitySet, as in ClusterPreferencePrst.
                Return CType(DataContext, DaltedexEntities).Clusters
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As Cluster) As Cluster
            ' As with preferences, the match uses ClusterCode alone.
            Return Me.EntitySet.DefaultIfEmpty.First(Function(x) x.ClusterCode = Entity.ClusterCode)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As Cluster)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As Cluster)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As Cluster)

        End Sub
    End Class

End Namespace
