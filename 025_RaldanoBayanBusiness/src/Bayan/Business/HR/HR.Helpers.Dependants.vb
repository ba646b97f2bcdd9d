' Looks up an employee's dependants, their official documents and the document attachments in the
' shared DataContext, and validates a dependant before it is inserted or updated. Every lookup
' filters on the cluster code, property code and employee number. Dependant and document lookups
' return unexecuted queries that callers can refine further. Insert validation always applies the
' user check, while update validation lets the caller choose. Validation then checks the required
' fields in order and, once the name is known to be present, rejects a name already used by
' another dependant of the same employee.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR

    ''' <summary>
    ''' Private helpers of HR that 014's HR files call for dependants and their official documents; taken from the
    ''' Daltedex line's HR, which holds the same operations, in this line's types.
    ''' </summary>
    Partial Public Class HR

        ''' <summary>
        ''' Attachments are keyed by employee, document type, dependant number and page number, so
        ''' each page of a document is a separate row.
        ''' </summary>
        Private Function GetEmployeeDependantOfficialDocumentAttachment(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DocumentTypeCode As String, DependantNumber As Integer, PageNumber As Integer) As EmployeeDependantOfficialDocumentAttachment
            ' SingleOrDefault gives Nothing when no page matches, and throws if more than one row
            ' matches the full key.
            Return DataContext.EmployeeDependantOfficialDocumentAttachments.Where(Function(Attachment) Attachment.ClusterCode = ClusterCode AndAlso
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
        Private Function GetEmployeeDependantOfficialDocuments(pmClusterCode As String,
                                                              pmPropertyCode As String,
                                                              pmEmployeeNumber As String,
                                                              pmDependantNumber As Integer) As IQueryable(Of EmployeeDependantOfficialDocument)
            ' The filter is composed onto the persistence layer's GetAll query, so nothing runs
            ' until the caller enumerates the result.
            Return (New Persistence.DBContext.EmployeeDependantOfficialDocumentPrst(Me.DataContext)).GetAll.
               Where(Function(D) D.ClusterCode = pmClusterCode AndAlso D.PropertyCode = pmPropertyCode AndAlso D.EmployeeNumber = pmEmployeeNumber AndAlso D.DependantNumber = pmDependantNumber)
        End Function

    ''' <summary>
    ''' Returns every dependant of one employee as a deferred query; ValidateEmployeeDependant
    ''' counts over it.
    ''' </summary>
    Private Function GetEmployeeDependants(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.EmployeeDependant)
        Dim EmployeeDependantPrst As New EmployeeDependantPrst(DataContext)
        Return EmployeeDependantPrst.
               GetAll().
               Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode And D.EmployeeNumber = EmployeeNumber)
    End Function

    ''' <summary>
    ''' Inserts always pass True, so the HR transaction check runs for every new dependant.
    ''' </summary>
    Private Sub ValidateInsertEmployeeDependant(ByVal EmployeeDependant As Entities.EmployeeDependant, ByVal UserID As Integer)
        ValidateEmployeeDependant(EmployeeDependant, True, UserID)
    End Sub

    ''' <summary>
    ''' Updates let the caller skip the user check, for example when the change comes from another
    ''' process rather than a user.
    ''' </summary>
    Private Sub ValidateUpdateEmployeeDependant(ByVal EmployeeDependant As Entities.EmployeeDependant, ByVal ApplyUserValidation As Boolean, ByVal UserID As Integer)
        ValidateEmployeeDependant(EmployeeDependant, ApplyUserValidation, UserID)
    End Sub

    Private Sub ValidateEmployeeDependant(ByVal EmployeeDependant As Entities.EmployeeDependant, ByVal ApplyUserValidation As Boolean, ByVal UserID As Integer)
        If ApplyUserValidation Then
            ' The caller's right to act on this employee is checked before any field check, so a
            ' refused user gets that error rather than a missing-field error.
            ValidateEmployeeHRTransaction(EmployeeDependant.ClusterCode, EmployeeDependant.PropertyCode, EmployeeDependant.EmployeeNumber, UserID)
        End If

        If (String.IsNullOrWhiteSpace(EmployeeDependant.ClusterCode)) Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Entities.EmployeeDependant, String)(Function(T As Entities.EmployeeDependant) T.ClusterCode))
        End If
        If (String.IsNullOrWhiteSpace(EmployeeDependant.PropertyCode)) Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Entities.EmployeeDependant, String)(Function(T As Entities.EmployeeDependant) T.PropertyCode))
        End If
        If (String.IsNullOrWhiteSpace(EmployeeDependant.EmployeeNumber)) Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Entities.EmployeeDependant, String)(Function(T As Entities.EmployeeDependant) T.EmployeeNumber))
        End If
        ' For an Integer, comparing with Nothing tests for 0, so dependant number 0 counts as
        ' missing.
        If (EmployeeDependant.DependantNumber = Nothing) Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Entities.EmployeeDependant, Integer)(Function(T As Entities.EmployeeDependant) T.DependantNumber))
        End If
        ' The name must be non-empty before the duplicate check, because Trim on a Nothing name
        ' would throw there.
        If (String.IsNullOrEmpty(EmployeeDependant.DependantName)) Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Entities.EmployeeDependant, String)(Function(T As Entities.EmployeeDependant) T.DependantName))
        End If
        Dim Dependants As IQueryable(Of Entities.EmployeeDependant) = GetEmployeeDependants(EmployeeDependant.ClusterCode, EmployeeDependant.PropertyCode, EmployeeDependant.EmployeeNumber)
        ' Names are compared after trimming, and the record's own number is excluded so that
        ' updating a dependant does not clash with itself. Example: existing "Sara" is number 1;
        ' saving "Sara " as number 2 matches number 1, so the count is 1 and
        ' DuplicateNameException is thrown.
        If (Dependants.Count(Function(x) x.DependantName.Trim() = EmployeeDependant.DependantName.Trim() AndAlso EmployeeDependant.DependantNumber <> x.DependantNumber) > 0) Then
            Throw New DuplicateNameException()
        End If
        If (String.IsNullOrEmpty(EmployeeDependant.DependantTypeCode)) Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Entities.EmployeeDependant, String)(Function(T As Entities.EmployeeDependant) T.DependantTypeCode))
        End If
        ' For a DateTime, comparing with Nothing tests for the default value DateTime.MinValue, so
        ' an unset birth date is rejected.
        If (EmployeeDependant.BirthDate = Nothing) Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Entities.EmployeeDependant, DateTime)(Function(T As Entities.EmployeeDependant) T.BirthDate))
        End If
    End Sub

    End Class

End Namespace
