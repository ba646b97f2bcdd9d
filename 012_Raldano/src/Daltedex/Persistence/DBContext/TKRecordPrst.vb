Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for TKRecord records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class TKRecordPrst
    Inherits PersistenceBase(Of TKRecord)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of TKRecord)
        Get
            Return DataContext.Set(Of TKRecord)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, EmployeeNumber, TransTypeCode and
    ''' StartDate all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As TKRecord) As TKRecord
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.TransTypeCode = Entity.TransTypeCode AndAlso
                                                               X.StartDate = Entity.StartDate)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As TKRecord)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As TKRecord)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As TKRecord)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
