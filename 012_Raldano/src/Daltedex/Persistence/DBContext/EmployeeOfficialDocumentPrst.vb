Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeOfficialDocument records. The context passed to New must be a DaltedexEntities.
''' </summary>
Public Class EmployeeOfficialDocumentPrst
    Inherits PersistenceBase(Of EmployeeOfficialDocument)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeOfficialDocument)
        Get
            Return DataContext.Set(Of EmployeeOfficialDocument)()
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, EmployeeNumber and DocumentTypeCode
    ''' all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeOfficialDocument) As EmployeeOfficialDocument
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.DocumentTypeCode = Entity.DocumentTypeCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeOfficialDocument)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeOfficialDocument)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeOfficialDocument)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
