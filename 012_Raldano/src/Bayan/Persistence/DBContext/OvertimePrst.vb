Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for Overtime records. The context passed to New must be a BayanEntities.
''' </summary>
Public Class OvertimePrst
    Inherits PersistenceBase(Of Overtime)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Overtime)
        Get
            Return DataContext.Set(Of Overtime)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, EmployeeNumber, OTDate, OTTypeCode and
    ''' DocumentNumber all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As Overtime) As Overtime
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.OTDate = Entity.OTDate AndAlso
                                                               X.OTTypeCode = Entity.OTTypeCode AndAlso
                                                               X.DocumentNumber = Entity.DocumentNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As Overtime)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As Overtime)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As Overtime)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
