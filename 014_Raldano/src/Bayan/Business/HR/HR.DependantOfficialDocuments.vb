' Maintains official documents recorded for an employee's dependants, plus private lookups for
' these documents and for the employee's own documents and attachments. An update either edits the
' stored document in place, merging its attachments by page number, or, when the type code
' changes, deletes it and inserts a new one. Both update paths pass False to their inner writes,
' so the closing SaveChanges call alone decides whether to commit. Lookups build deferred queries
' filtered by cluster, property and employee, then narrow them with SingleOrDefault, which yields
' Nothing when nothing matches and throws when several rows do.
Imports Raldano.Core
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Bayan.Framework.Common
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports System.Data.Entity.SqlServer
Imports System.Data.Entity
Imports Raldano.Bayan.Framework.Common.PropertiesSettings
Imports System.Linq.Expressions
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities.Extensions.Views.HR

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR


#Region "Methods"

        ''' <summary>
        ''' A document must already exist under OriginalDocumentTypeCode for this dependant, or
        ''' EntityNotExistException is thrown. The Commit flag is used only by the final
        ''' SaveChanges.
        ''' </summary>
        Public Sub UpdateEmployeeDependantOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, OfficalDocumentView As OfficialDocument, OriginalDocumentTypeCode As String, Commit As Boolean) Implements IHR.UpdateEmployeeDependantOfficialDocument
            Dim Document As EmployeeDependantOfficialDocument = GetEmployeeDependantOfficialDocument(ClusterCode, PropertyCode, EmployeeNumber, OriginalDocumentTypeCode, DependantNumber)
            ' Runs after the lookup but before the null check, so a failure here surfaces ahead of
            ' the missing-document exception.
            EmployeeProfileCommonValidation(ClusterCode, PropertyCode, EmployeeNumber)
            If Document Is Nothing Then Throw New EntityNotExistException()

            ' An unchanged type code means the document's key stays the same, so the stored entity
            ' can be edited in place.
            If OriginalDocumentTypeCode = OfficalDocumentView.DocumentTypeCode Then
                Document.ExpiryDate = OfficalDocumentView.ExpiryDate
                Document.IssueDate = OfficalDocumentView.IssueDate
                Document.IssuePlace = OfficalDocumentView.IssuePlace
                Document.DocumentNumber = OfficalDocumentView.DocumentNumber

                ' First pass adds or updates each incoming page, matched by page number. For
                ' example, a view page 2 overwrites the content of stored page 2, while a view
                ' page 3 with no stored match becomes a new attachment.
                For Each AttachmentView As OfficialDocumentAttachment In OfficalDocumentView.AttachmentsView
                    ' SingleOrDefault throws if two stored attachments share a page number.
                    Dim Attachment As EmployeeDependantOfficialDocumentAttachment = Document.EmployeeDependantOfficialDocumentAttachments.Where(Function(A) A.PageNumber = AttachmentView.PageNumber).SingleOrDefault()
                    If Attachment Is Nothing Then
                        Dim NewAttachment As New EmployeeDependantOfficialDocumentAttachment With {
                            .ClusterCode = ClusterCode,
                            .PropertyCode = PropertyCode,
                            .DocumentTypeCode = OfficalDocumentView.DocumentTypeCode,
                            .PageNumber = AttachmentView.PageNumber,
                            .Attachment = AttachmentView.Attachment,
                            .AttachmentType = AttachmentView.AttachmentType,
                            .DependantNumber = DependantNumber
                        }
                        Document.EmployeeDependantOfficialDocumentAttachments.Add(NewAttachment)
                    Else
                        Attachment.Attachment = AttachmentView.Attachment
                        Attachment.AttachmentType = AttachmentView.AttachmentType
                    End If
                Next

                ' Second pass drops stored pages that are absent from the view. ToList takes a
                ' snapshot, so removing from the collection does not disturb the loop. Pages added
                ' in the first pass always have a view match and stay. For example, stored pages
                ' 1, 2 and 3 with view pages 1 and 2 leave pages 1 and 2.
                For Each Attachment As EmployeeDependantOfficialDocumentAttachment In Document.EmployeeDependantOfficialDocumentAttachments.ToList()
                    Dim AttachmentView As OfficialDocumentAttachment = OfficalDocumentView.AttachmentsView.Where(Function(V) V.PageNumber = Attachment.PageNumber).SingleOrDefault()
                    ' The entity to remove is looked up again by its full key rather than taken
                    ' from the loop variable.
                    If AttachmentView Is Nothing Then Document.EmployeeDependantOfficialDocumentAttachments.Remove(GetEmployeeDependantOfficialDocumentAttachment(ClusterCode, PropertyCode, EmployeeNumber, OriginalDocumentTypeCode, DependantNumber, Attachment.PageNumber))
                Next

                ' Validation sees the document only after both attachment passes have run.
                ValidateUpdateEmployeeDependantOfficialDocument(Document)
                Dim Persistence As New EmployeeDependantOfficialDocumentPrst(DataContext)
                Persistence.Update(Document, False)
            Else
                ' The stored document found by the original type code is deleted directly, so the
                ' code is used as stored.
                DeleteEmployeeDependantOfficialDocument(Document, False)
                ' The insert uses the view with its new type code. Because nothing is saved before
                ' SaveChanges below, the delete and the insert commit together.
                InsertEmployeeDependantOfficialDocument(ClusterCode, PropertyCode, EmployeeNumber, DependantNumber, OfficalDocumentView, False)
            End If

            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' The type code arrives as an Integer and is turned into the stored string form by CStr,
        ''' so 12 becomes "12".
        ''' </summary>
        Public Sub DeleteEmployeeDependantOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, DocumentTypeCode As Integer, Commit As Boolean) Implements IHR.DeleteEmployeeDependantOfficialDocument
            Dim Document As EmployeeDependantOfficialDocument = GetEmployeeDependantOfficialDocument(ClusterCode, PropertyCode, EmployeeNumber, CStr(DocumentTypeCode), DependantNumber)
            If Document IsNot Nothing Then
                ' Commit is passed straight through, so this overload saves according to the
                ' caller's flag.
                DeleteEmployeeDependantOfficialDocument(Document, Commit)
            Else
                Throw New EntityNotExistException()
            End If
        End Sub

#Region "Private"

#Region "Gets"

        ''' <summary>
        ''' Returns an unexecuted query over every dependant's documents for one employee, so
        ''' callers can add further filters before it reaches the database.
        ''' </summary>
        Private Function GetEmployeeDependantsOfficialDocuments(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeDependantOfficialDocument)
            Dim Persistence As New EmployeeDependantOfficialDocumentPrst(DataContext)
            Dim AllDocuments As IQueryable(Of EmployeeDependantOfficialDocument) = Persistence.GetAll()
            Dim Documents As IQueryable(Of EmployeeDependantOfficialDocument) = AllDocuments.Where(Function(Document) Document.ClusterCode = ClusterCode AndAlso Document.PropertyCode = PropertyCode AndAlso Document.EmployeeNumber = EmployeeNumber)
            Return Documents
        End Function

        ''' <summary>
        ''' Looks up the employee's own document of the given type, not a dependant's.
        ''' </summary>
        Private Function GetEmployeeOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DocumentTypeCode As String) As EmployeeOfficialDocument
            Dim Documents As IQueryable(Of EmployeeOfficialDocument) = GetEmployeeOfficialDocuments(ClusterCode, PropertyCode, EmployeeNumber)
            Dim Result As IQueryable(Of EmployeeOfficialDocument) = Documents.Where(Function(D) D.DocumentTypeCode = DocumentTypeCode)
            Return Result.SingleOrDefault()
        End Function

        ''' <summary>
        ''' Both public methods use this lookup, so a duplicate type code for the same dependant
        ''' makes SingleOrDefault throw there.
        ''' </summary>
        Private Function GetEmployeeDependantOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DocumentTypeCode As String, DependantNumber As Integer) As EmployeeDependantOfficialDocument
            Dim Documents As IQueryable(Of EmployeeDependantOfficialDocument) = GetEmployeeDependantOfficialDocuments(ClusterCode, PropertyCode, EmployeeNumber, DependantNumber)
            Dim Result As IQueryable(Of EmployeeDependantOfficialDocument) = Documents.Where(Function(D) D.DocumentTypeCode = DocumentTypeCode)
            Return Result.SingleOrDefault()
        End Function

        ''' <summary>
        ''' Filters on cluster, property, employee, type code and page number together, so at most
        ''' one attachment is expected per page.
        ''' </summary>
        Private Function GetEmployeeOfficialDocumentAttachment(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DocumentTypeCode As String, PageNumber As Integer) As EmployeeOfficialDocumentAttachment
            Dim Persistence As New EmployeeOfficialDocumentAttachmentPrst(DataContext)
            Dim AllAttachments As IQueryable(Of EmployeeOfficialDocumentAttachment) = Persistence.GetAll()
            Dim Attachments As IQueryable(Of EmployeeOfficialDocumentAttachment) = AllAttachments.Where(Function(Attachment) Attachment.ClusterCode = ClusterCode AndAlso Attachment.PropertyCode = PropertyCode AndAlso Attachment.EmployeeNumber = EmployeeNumber AndAlso Attachment.DocumentTypeCode = DocumentTypeCode AndAlso Attachment.PageNumber = PageNumber)
            Return Attachments.SingleOrDefault()
        End Function

#End Region

#Region "Validations"



#End Region

#End Region


#End Region

    End Class

End Namespace
