' Validates, inserts, looks up and deletes official document records for employees and for their
' dependants, as part of the HR business manager. Each insert runs its matching ValidateInsert
' routine, which checks the key fields, then rejects duplicates, then runs the shared validation,
' and only after that hands the entity to a persistence object. Each delete runs
' EmployeeProfileCommonValidation, empties the document's attachment collection and then deletes
' through persistence. Every persistence object is created per call on the shared Me.DataContext,
' and the Commit flag is passed through unchanged.
Imports Raldano.Daltedex.Interfaces
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Core
Imports Raldano.Core.Framework.Event
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Persistence
Imports Raldano.Core.Logic
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities
Imports Raldano.MSSQL.Core


Namespace Daltedex.Business.HR

    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR


        ''' <summary>
        ''' Matches on the full key, including page number. SingleOrDefault returns Nothing when no
        ''' row matches and throws if more than one row matches.
        ''' </summary>
        Private Function GetEmployeeDependantOfficialDocumentAttachment(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DocumentTypeCode As String, DependantNumber As Integer, PageNumber As Integer) As EmployeeDependantOfficialDocumentAttachment
            Return (New Persistence.DBContext.EmployeeDependantOfficialDocumentAttachmentPrst(Me.DataContext)).GetAll.Where(Function(Attachment) Attachment.ClusterCode = ClusterCode AndAlso
                                                                                                                                                      Attachment.PropertyCode = PropertyCode AndAlso
                                                                                                                                                      Attachment.EmployeeNumber = EmployeeNumber AndAlso
                                                                                                                                                      Attachment.DocumentTypeCode = DocumentTypeCode AndAlso
                                                                                                                                                      Attachment.DependantNumber = DependantNumber AndAlso
                                                                                                                                                      Attachment.PageNumber = PageNumber).SingleOrDefault
        End Function

        ''' <summary>
        ''' Employee Dependent Official Document List
        ''' </summary>
        ''' <param name="pmClusterCode">Cluster Code</param>
        ''' <param name="pmPropertyCode">Property Code</param>
        ''' <param name="pmEmployeeNumber">Employee Number</param>
        ''' <param name="pmDependantNumber">Dependant Number</param>
        ''' <returns>List of Employee Dependant Official Document</returns>
        Public Function GetEmployeeDependantOfficialDocuments(pmClusterCode As String,
                                                              pmPropertyCode As String,
                                                              pmEmployeeNumber As String,
                                                              pmDependantNumber As Integer) As IQueryable(Of EmployeeDependantOfficialDocument) Implements IHR.GetEmployeeDependantOfficialDocuments
            ' The result is an unexecuted IQueryable, so callers can filter further and the
            ' database is only queried when it is enumerated. It can return several documents, one
            ' per document type, for the same dependant.
            Return (New Persistence.DBContext.EmployeeDependantOfficialDocumentPrst(Me.DataContext)).GetAll.
               Where(Function(D) D.ClusterCode = pmClusterCode AndAlso D.PropertyCode = pmPropertyCode AndAlso D.EmployeeNumber = pmEmployeeNumber AndAlso D.DependantNumber = pmDependantNumber)
        End Function

        ''' <summary>
        ''' Validation runs first, so an invalid or duplicate document throws before Insert is
        ''' reached and nothing is added to the DataContext.
        ''' </summary>
        Private Sub InsertEmployeeOfficialDocument(EmployeeOfficialDocument As EmployeeOfficialDocument, Commit As Boolean)
            ValidateInsertEmployeeOfficialDocument(EmployeeOfficialDocument)
            Dim officialDocumentPrst As New DBContext.EmployeeOfficialDocumentPrst(Me.DataContext)
            officialDocumentPrst.Insert(EmployeeOfficialDocument, Commit)
        End Sub

        ''' <summary>
        ''' Checks run in a fixed order: blank key fields, then an existing record with the same
        ''' key, then the shared rules. A value of only spaces, such as " ", counts as missing here.
        ''' </summary>
        Private Sub ValidateInsertEmployeeOfficialDocument(OfficialDocument As EmployeeOfficialDocument)

            If String.IsNullOrWhiteSpace(OfficialDocument.ClusterCode) Then
                Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Of EmployeeOfficialDocument, String)(Function(T) T.ClusterCode))
            End If

            If String.IsNullOrWhiteSpace(OfficialDocument.PropertyCode) Then
                Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Of EmployeeOfficialDocument, String)(Function(T) T.PropertyCode))
            End If

            If String.IsNullOrWhiteSpace(OfficialDocument.DocumentTypeCode) Then
                Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Of EmployeeOfficialDocument, Integer)(Function(T) T.DocumentTypeCode))
            End If

            If String.IsNullOrWhiteSpace(OfficialDocument.EmployeeNumber) Then
                Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Of EmployeeOfficialDocument, String)(Function(T) T.EmployeeNumber))
            End If

            ' A record that already exists for the same cluster, property, employee and document
            ' type raises DuplicateKeyException naming DocumentTypeCode. This means an employee
            ' can hold at most one document of each type.
            If GetEmployeeOfficialDocument(OfficialDocument.ClusterCode, OfficialDocument.PropertyCode, OfficialDocument.EmployeeNumber, OfficialDocument.DocumentTypeCode) IsNot Nothing Then
                Throw New Entities.Extensions.DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeOfficialDocument, Integer)(Function(T) T.DocumentTypeCode))
            End If

            ValidateEmployeeOfficialDocument(OfficialDocument)
        End Sub

        ''' <summary>
        ''' Updates skip the key-field and duplicate checks and run only the shared rules.
        ''' </summary>
        Private Sub ValidateUpdateEmployeeOfficialDocument(OfficialDocument As EmployeeOfficialDocument)
            ValidateEmployeeOfficialDocument(OfficialDocument)
        End Sub

        Private Sub ValidateEmployeeOfficialDocument(OfficialDocument As EmployeeOfficialDocument)

            ' The document's employee profile is validated before the document type is read.
            EmployeeProfileCommonValidation(OfficialDocument.ClusterCode, OfficialDocument.PropertyCode, OfficialDocument.EmployeeNumber)

            ' The document type for this cluster and property supplies the DocumentNumberRequired
            ' and ExpiryDateRequired flags that decide which of the following checks apply.
            Dim officialDocumentTypeYY = GetST.GetOfficialDocumentType(OfficialDocument.ClusterCode, OfficialDocument.PropertyCode, OfficialDocument.DocumentTypeCode)
            ' IsNullOrEmpty is used here, so a document number of only spaces passes, unlike the
            ' key fields checked on insert.
            If String.IsNullOrEmpty(OfficialDocument.DocumentNumber) AndAlso officialDocumentTypeYY.DocumentNumberRequired Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeOfficialDocument, String)(Function(T) T.DocumentNumber))
            End If

            ' The expiry date counts as missing when it is null or holds the default Date value.
            ' Either case throws only when the document type marks the expiry date as required.
            If (Not OfficialDocument.ExpiryDate.HasValue OrElse OfficialDocument.ExpiryDate.Value = Nothing) AndAlso officialDocumentTypeYY.ExpiryDateRequired Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeOfficialDocument, Date?)(Function(T) T.ExpiryDate))
            End If

        End Sub

        Private Sub ValidateDeleteEmployeeOfficialDocument(OfficialDocument As EmployeeOfficialDocument)
            EmployeeProfileCommonValidation(OfficialDocument.ClusterCode, OfficialDocument.PropertyCode, OfficialDocument.EmployeeNumber)
        End Sub
        ''' <summary>
        ''' The attachment collection is emptied before the persistence Delete is called, so the
        ''' document is removed with no attachments left in its in-memory collection.
        ''' </summary>
        Private Sub DeleteEmployeeOfficialDocument(OfficialDocument As EmployeeOfficialDocument, Commit As Boolean)
            ValidateDeleteEmployeeOfficialDocument(OfficialDocument)
            OfficialDocument.EmployeeOfficialDocumentAttachments.Clear()
            Dim officialDocumentPrst As New DBContext.EmployeeOfficialDocumentPrst(Me.DataContext)
            officialDocumentPrst.Delete(OfficialDocument, Commit)
        End Sub

        ''' <summary>
        ''' This follows the same validate-then-insert order as the employee version, using the
        ''' dependant persistence class.
        ''' </summary>
        Private Sub InsertEmployeeDependantOfficialDocument(EmployeeDependantOfficialDocument As EmployeeDependantOfficialDocument, Commit As Boolean)
            ValidateInsertEmployeeDependantOfficialDocument(EmployeeDependantOfficialDocument)
            Dim officialDocumentPrst As New DBContext.EmployeeDependantOfficialDocumentPrst(Me.DataContext)
            officialDocumentPrst.Insert(EmployeeDependantOfficialDocument, Commit)
        End Sub

        ''' <summary>
        ''' This applies the employee checks plus a dependant number, and the duplicate key also
        ''' includes the dependant.
        ''' </summary>
        Private Sub ValidateInsertEmployeeDependantOfficialDocument(OfficialDocument As EmployeeDependantOfficialDocument)

            If String.IsNullOrWhiteSpace(OfficialDocument.ClusterCode) Then
                Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Of EmployeeDependantOfficialDocument, String)(Function(T) T.ClusterCode))
            End If

            If String.IsNullOrWhiteSpace(OfficialDocument.PropertyCode) Then
                Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Of EmployeeDependantOfficialDocument, String)(Function(T) T.PropertyCode))
            End If

            If String.IsNullOrWhiteSpace(OfficialDocument.DocumentTypeCode) Then
                Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Of EmployeeDependantOfficialDocument, Integer)(Function(T) T.DocumentTypeCode))
            End If

            If String.IsNullOrWhiteSpace(OfficialDocument.EmployeeNumber) Then
                Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Of EmployeeDependantOfficialDocument, String)(Function(T) T.EmployeeNumber))
            End If

            ' A DependantNumber of 0 is treated as unset. Negative numbers are not rejected here.
            If OfficialDocument.DependantNumber = 0 Then
                Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Of EmployeeDependantOfficialDocument, Integer)(Function(T) T.DependantNumber))
            End If

            ' Because the dependant number is part of the key, dependants 1 and 2 can each hold a
            ' document of the same type. A second document of that type for dependant 1 throws
            ' DuplicateKeyException.
            If GetEmployeeDependantOfficialDocument(OfficialDocument.ClusterCode, OfficialDocument.PropertyCode, OfficialDocument.EmployeeNumber, OfficialDocument.DocumentTypeCode, OfficialDocument.DependantNumber) IsNot Nothing Then
                Throw New Entities.Extensions.DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeDependantOfficialDocument, Integer)(Function(T) T.DocumentTypeCode))
            End If

            ValidateEmployeeDependantOfficialDocument(OfficialDocument)
        End Sub

        ''' <summary>
        ''' As with employees, an update runs only the shared dependant validation and skips the
        ''' key-field and duplicate checks.
        ''' </summary>
        Private Sub ValidateUpdateEmployeeDependantOfficialDocument(OfficialDocument As EmployeeDependantOfficialDocument)
            ValidateEmployeeDependantOfficialDocument(OfficialDocument)
        End Sub

        Private Sub ValidateEmployeeDependantOfficialDocument(OfficialDocument As EmployeeDependantOfficialDocument)
        End Sub

        ''' <summary>
        ''' Deleting needs only the owning employee's profile to pass validation. The dependant
        ''' number is not checked here.
        ''' </summary>
        Private Sub ValidateDeleteEmployeeDependantOfficialDocument(OfficialDocument As EmployeeDependantOfficialDocument)
            EmployeeProfileCommonValidation(OfficialDocument.ClusterCode, OfficialDocument.PropertyCode, OfficialDocument.EmployeeNumber)
        End Sub

        ''' <summary>
        ''' This is exposed through IHR. The parameter is ByRef, but the body never reassigns it.
        ''' Validation runs first, then the attachment collection is emptied before the delete,
        ''' mirroring the employee version.
        ''' </summary>
        Public Sub DeleteEmployeeDependantOfficialDocument(ByRef EmployeeDependantOfficialDocument As EmployeeDependantOfficialDocument, Commit As Boolean) Implements IHR.DeleteEmployeeDependantOfficialDocument
            ValidateDeleteEmployeeDependantOfficialDocument(EmployeeDependantOfficialDocument)
            EmployeeDependantOfficialDocument.EmployeeDependantOfficialDocumentAttachments.Clear()
            Dim officialDocumentPrst As New DBContext.EmployeeDependantOfficialDocumentPrst(Me.DataContext)
            officialDocumentPrst.Delete(EmployeeDependantOfficialDocument, Commit)
        End Sub
    End Class
End Namespace
