Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeOfficialDocumentAttachment records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class EmployeeOfficialDocumentAttachmentPrst
    Inherits PersistenceBase(Of EmployeeOfficialDocumentAttachment)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeOfficialDocumentAttachment)
        Get
            Return CType(DataContext, BayanEntities).EmployeeOfficialDocumentAttachments
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, EmployeeNumber, DocumentTypeCode and
    ''' PageNumber all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeOfficialDocumentAttachment) As EmployeeOfficialDocumentAttachment
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.DocumentTypeCode = Entity.DocumentTypeCode AndAlso
                                                               X.PageNumber = Entity.PageNumber)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeOfficialDocumentAttachment)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeOfficialDocumentAttachment)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeOfficialDocumentAttachment)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
