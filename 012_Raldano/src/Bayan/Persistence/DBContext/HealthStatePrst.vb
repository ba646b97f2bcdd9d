' Supplies the shared persistence base with health state rows from the HealthStates set of a
' BayanEntities context, and matches one by its cluster, property and health state codes.
Imports Raldano.Bayan.Entities.Enumerations
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
Public Class HealthStatePrst : Inherits PersistenceBase(Of HealthState)


    ''' <summary>
    ''' The context is stored in DataContext and must be a BayanEntities, since EntitySet casts it
    ''' each time it is read.
    ''' </summary>
    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        Me.DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of HealthState)
        Get
            Return CType(DataContext, BayanEntities).HealthStates
        End Get
    End Property

    Protected Overrides Function FindMatchedEntity(Entity As HealthState) As HealthState
        ' The lookup needs the cluster, property and health state codes to be equal together, so a
        ' code reused under another property is a different row.
        Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso  X.HealthStateCode = Entity.HealthStateCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As HealthState)

    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As HealthState)

    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As HealthState)

    End Sub
End Class
End Namespace
