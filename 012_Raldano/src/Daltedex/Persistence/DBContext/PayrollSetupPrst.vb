' Stores and looks up PayrollSetup records through the shared persistence base. Records are read
' from the PayrollSetups set of the DaltedexEntities context given to the constructor. An existing
' record is identified by its cluster and property codes together.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Search
Imports System.Data.Entity
Imports System.Linq
Imports System.Linq.Expressions

Namespace Daltedex.Persistence.DBContext
    Public Class PayrollSetupPrst
        Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of PayrollSetup)

        ''' <summary>
        ''' pmCxt must be a DaltedexEntities.
        ''' </summary>
        Public Sub New(pmCxt As Data.Entity.DbContext)
            ' EntitySet casts this stored context again on every access, so a wrong context type
            ' only fails at the first query.
            DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of PayrollSetup)
            Get
                ' DirectCast throws InvalidCastException unless the constructor received a
                ' DaltedexEntities context.
                Return DirectCast(DataContext, DaltedexEntities).PayrollSetups

            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(Entity As PayrollSetup) As PayrollSetup
            ' A row matches only when both ClusterCode and PropertyCode equal the given entity's.
            Return EntitySet.DefaultIfEmpty().FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode)
        End Function

        ''' <summary>
        ''' Delete, insert and update add no checks of their own, and the entity passed ByRef is
        ''' left unchanged.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As PayrollSetup)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As PayrollSetup)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As PayrollSetup)

        End Sub

    End Class
End Namespace
