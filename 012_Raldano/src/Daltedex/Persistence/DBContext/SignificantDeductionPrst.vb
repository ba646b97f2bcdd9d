' Lets the generic persistence base reach SignificantDeduction rows through a Daltedex context.
' The context given to the constructor is the one EntitySet reads the table from, and
' FindMatchedEntity looks up the stored counterpart of an entity in that table.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Namespace Daltedex.Persistence.DBContext
    Public Class SignificantDeductionPrst
        Inherits PersistenceBase(Of SignificantDeduction)
        ''' <summary>
        ''' Stored in the inherited DataContext; EntitySet and the lookup below read it each time
        ''' they run.
        ''' </summary>
        Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            DataContext = pmCxt
        End Sub
        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of SignificantDeduction)
            Get
                ' The constructor accepts any DbContext, but this DirectCast throws
                ' InvalidCastException unless the context is DaltedexEntities.
                Return DirectCast(DataContext, Raldano.Daltedex.EntityFramework.DaltedexEntities).SignificantDeductions
            End Get
        End Property
        Protected Overrides Function FindMatchedEntity(ByVal Entity As SignificantDeduction) As SignificantDeduction
           ' Matching needs ClusterCode and DeductionKey together, so two deductions sharing a
           ' ClusterCode stay distinct; First throws when no row matches.
           Return (From X As SignificantDeduction In EntitySet.DefaultIfEmpty Where X.ClusterCode=Entity.ClusterCode andalso X.DeductionKey=Entity.DeductionKey).First
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As SignificantDeduction)
         
        End Sub
	
        Protected Overrides Sub ValidateInsert(ByRef Entity As SignificantDeduction)
         
        End Sub
	
        ''' <summary>
        ''' The ByRef parameter allows an override to swap the entity, which this empty body does
        ''' not do.
        ''' </summary>
        Protected Overrides Sub ValidateUpdate(ByRef Entity As SignificantDeduction) 

        End Sub
    End Class
End Namespace
