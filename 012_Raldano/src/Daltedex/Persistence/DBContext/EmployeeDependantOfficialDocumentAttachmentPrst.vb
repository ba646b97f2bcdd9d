Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeDependantOfficialDocumentAttachment records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class EmployeeDependantOfficialDocumentAttachmentPrst
    Inherits PersistenceBase(Of EmployeeDependantOfficialDocumentAttachment)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeDependantOfficialDocumentAttachment)
        Get
            Return DataContext.Set(Of EmployeeDependantOfficialDocumentAttachment)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, EmployeeNumber, DependantNumber,
    ''' DocumentTypeCode and PageNumber all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeDependantOfficialDocumentAttachment) As EmployeeDependantOfficialDocumentAttachment
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.DependantNumber = Entity.DependantNumber AndAlso
                                                               X.DocumentTypeCode = Entity.DocumentTypeCode AndAlso
                                                               X.PageNumber = Entity.PageNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeDependantOfficialDocumentAttachment)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeDependantOfficialDocumentAttachment)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeDependantOfficialDocumentAttachment)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
