' Lets the generic persistence base reach SignificantAllowance rows through a Daltedex context.
' The constructor stores the context, EntitySet reads the table from it on each access, and
' FindMatchedEntity queries that table for the stored row of a given entity.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Namespace Daltedex.Persistence.DBContext
    Public Class SignificantAllowancePrst
        Inherits PersistenceBase(Of SignificantAllowance)
        ''' <summary>
        ''' Kept in the inherited DataContext, so every later query from this instance uses this
        ''' same context.
        ''' </summary>
        Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            DataContext = pmCxt
        End Sub
        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of SignificantAllowance)
            Get
                ' The constructor accepts any DbContext, but this DirectCast throws
                ' InvalidCastException unless the context is DaltedexEntities.
                Return DirectCast(DataContext, Raldano.Daltedex.EntityFramework.DaltedexEntities).SignificantAllowances
            End Get
        End Property
        Protected Overrides Function FindMatchedEntity(ByVal Entity As SignificantAllowance) As SignificantAllowance
           ' A row matches only when both ClusterCode and AllowanceKey equal the entity's, and
           ' First throws rather than returning Nothing when no row matches.
           Return (From X As SignificantAllowance In EntitySet.DefaultIfEmpty Where X.ClusterCode=Entity.ClusterCode andalso X.AllowanceKey=Entity.AllowanceKey).First
        End Function

        ''' <summary>
        ''' ByRef would let an override replace the caller's entity, but these validation bodies
        ''' leave it unchanged.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As SignificantAllowance)
         
        End Sub
	
        Protected Overrides Sub ValidateInsert(ByRef Entity As SignificantAllowance)
         
        End Sub
	
        Protected Overrides Sub ValidateUpdate(ByRef Entity As SignificantAllowance) 

        End Sub
    End Class
End Namespace
