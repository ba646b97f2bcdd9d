' Lets the shared persistence base read and match property significant deduction rows held in a
' BayanEntities context. The constructor stores the context, EntitySet reads the deduction set
' from it, and FindMatchedEntity queries that set.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports System.Data.Entity

Namespace Bayan.Persistence.DBContext
Public Class PropertySignificantDeductionPrst
    Inherits Raldano.Core.Framework.Persistence.DbCxt.PersistenceBase(Of Raldano.Bayan.Entities.PropertySignificantDeduction)
    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        ' The context is typed as DbContext here, but EntitySet casts it to BayanEntities, so any
        ' other context type fails there with an InvalidCastException.
        DataContext = pmCxt
    End Sub
    Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of Raldano.Bayan.Entities.PropertySignificantDeduction)
        Get
            Return CType(DataContext, BayanEntities).PropertySignificantDeductions
        End Get
    End Property
    ''' <summary>
    ''' A row matches only when ClusterCode, PropertyCode and DeductionKey all equal the given
    ''' entity's, so rows that differ in any one of the three stay distinct.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(ByVal Entity As Raldano.Bayan.Entities.PropertySignificantDeduction) As Raldano.Bayan.Entities.PropertySignificantDeduction
        Return (From X As PropertySignificantDeduction In EntitySet.DefaultIfEmpty Where X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.DeductionKey = Entity.DeductionKey).First
    End Function
    ''' <summary>
    ''' This class adds no checks of its own for delete, insert or update.
    ''' </summary>
    Protected Overrides Sub ValidateDelete(ByRef Entity As Raldano.Bayan.Entities.PropertySignificantDeduction)

    End Sub
    Protected Overrides Sub ValidateInsert(ByRef Entity As Raldano.Bayan.Entities.PropertySignificantDeduction)

    End Sub
    Protected Overrides Sub ValidateUpdate(ByRef Entity As Raldano.Bayan.Entities.PropertySignificantDeduction)

    End Sub
End Class
End Namespace
