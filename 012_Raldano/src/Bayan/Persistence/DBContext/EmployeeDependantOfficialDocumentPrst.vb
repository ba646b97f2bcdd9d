Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

''' <summary>
''' Persistence for EmployeeDependantOfficialDocument records. The context passed to New must be a BayanEntities, as EntitySet casts to it.
''' </summary>
Public Class EmployeeDependantOfficialDocumentPrst
    Inherits PersistenceBase(Of EmployeeDependantOfficialDocument)

    Public Sub New(ByVal pmCxt As Data.Entity.DbContext)
        MyBase.New()
        DataContext = pmCxt
    End Sub

    Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of EmployeeDependantOfficialDocument)
        Get
            Return CType(DataContext, BayanEntities).EmployeeDependantOfficialDocuments
        End Get
    End Property

    ''' <summary>
    ''' A stored record matches when ClusterCode, PropertyCode, EmployeeNumber, DependantNumber and
    ''' DocumentTypeCode all equal the given entity's; returns Nothing if none does.
    ''' </summary>
    Protected Overrides Function FindMatchedEntity(Entity As EmployeeDependantOfficialDocument) As EmployeeDependantOfficialDocument
        Return EntitySet.DefaultIfEmpty.FirstOrDefault(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso
                                                               X.PropertyCode = Entity.PropertyCode AndAlso
                                                               X.EmployeeNumber = Entity.EmployeeNumber AndAlso
                                                               X.DependantNumber = Entity.DependantNumber AndAlso
                                                               X.DocumentTypeCode = Entity.DocumentTypeCode)
    End Function

    Protected Overrides Sub ValidateDelete(ByRef Entity As EmployeeDependantOfficialDocument)
        'Validate Delete Business Rules
    End Sub

    Protected Overrides Sub ValidateInsert(ByRef Entity As EmployeeDependantOfficialDocument)
        'Validate Insert Business Rules
    End Sub

    Protected Overrides Sub ValidateUpdate(ByRef Entity As EmployeeDependantOfficialDocument)
        'Validate Update Business Rules
    End Sub
End Class

End Namespace
