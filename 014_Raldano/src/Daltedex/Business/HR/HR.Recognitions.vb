' Provides the create, read, update and delete operations for employee recognition records, each
' keyed by cluster code. The public methods build a new EmployeeRecognition entity or load an
' existing one. They then pass it to private overloads, which validate it and call a new
' EmployeeRecognitionPrst bound to the shared DataContext. Update and delete load the record by
' cluster code and recognition ID first, and throw EntityNotExistException when no record is
' found. Validation requires a property code, an employee number and a recognition date, and
' rejects a recognition dated after the employee's termination date.
Imports System.Transactions
Imports EF = Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence
Imports Ent = Raldano.Daltedex.Entities
Imports System.Data.Entity

Namespace Daltedex.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase

    Implements IHR

#Region "EmployeeRecognition"

    Public Function GetEmployeeRecognition(ByVal ClusterCode As String, ByVal RecognitionID As Integer) As EmployeeRecognition Implements IHR.GetEmployeeRecognition
        ' The filter matches both cluster code and recognition ID. SingleOrDefault returns Nothing
        ' when no row matches, and throws if more than one row matches.
        Dim query = (New Persistence.DBContext.EmployeeRecognitionPrst(Me.DataContext)).GetAll().Where(Function(Recognition) Recognition.ClusterCode = ClusterCode AndAlso Recognition.RecognitionID = RecognitionID)
        Return query.SingleOrDefault()
    End Function

    Public Sub InsertEmployeeRecognition(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal RecognitionDate As Date, ByVal RecognitionReasonCode As String, ByVal RecognitionDocument As Byte(), ByVal RecognitionDocumentType As String, ByVal RecognitionDescription As String, ByVal RequestedByPropertyCode As String, ByVal RequestedByNumber As String) Implements IHR.InsertEmployeeRecognition
        Dim pmEmployeeRecognition As New EmployeeRecognition
        pmEmployeeRecognition.ClusterCode = ClusterCode
        pmEmployeeRecognition.PropertyCode = PropertyCode
        pmEmployeeRecognition.EmployeeNumber = EmployeeNumber
        pmEmployeeRecognition.RecognitionDate = RecognitionDate
        pmEmployeeRecognition.RecognitionReasonCode = RecognitionReasonCode
        pmEmployeeRecognition.RecognitionDocument = RecognitionDocument
        pmEmployeeRecognition.RecognitionDocumentType = RecognitionDocumentType
        pmEmployeeRecognition.RecognitionDescription = RecognitionDescription
        pmEmployeeRecognition.RequestedByPropertyCode = RequestedByPropertyCode
        pmEmployeeRecognition.RequestedByNumber = RequestedByNumber

        ' Commit is True, so the insert is saved at once. The required-field and termination-date
        ' checks run in the private overload before anything is persisted.
        InsertEmployeeRecognition(pmEmployeeRecognition, True)
    End Sub

    Public Sub UpdateEmployeeRecognition(ByVal ClusterCode As String, ByVal RecognitionID As Integer, ByVal RecognitionDate As Date, ByVal RecognitionReasonCode As String, ByVal RecognitionDocument As Byte(), ByVal RecognitionDocumentType As String, ByVal RecognitionDescription As String, ByVal RequestedByPropertyCode As String, ByVal RequestedByNumber As String) Implements IHR.UpdateEmployeeRecognition
        ' Only ClusterCode and RecognitionID locate the record. PropertyCode and EmployeeNumber
        ' are never reassigned, so this method cannot move a recognition to another employee.
        Dim pmEmployeeRecognition As EmployeeRecognition = GetEmployeeRecognition(ClusterCode, RecognitionID)
        If pmEmployeeRecognition Is Nothing Then
            Throw New EntityNotExistException
        End If
        pmEmployeeRecognition.RecognitionDate = RecognitionDate
        pmEmployeeRecognition.RecognitionReasonCode = RecognitionReasonCode
        pmEmployeeRecognition.RecognitionDocument = RecognitionDocument
        pmEmployeeRecognition.RecognitionDocumentType = RecognitionDocumentType
        pmEmployeeRecognition.RecognitionDescription = RecognitionDescription
        pmEmployeeRecognition.RequestedByPropertyCode = RequestedByPropertyCode
        pmEmployeeRecognition.RequestedByNumber = RequestedByNumber

        ' The entity was loaded through the same DataContext and is modified in place. The private
        ' overload validates the new values before committing.
        UpdateEmployeeRecognition(pmEmployeeRecognition, True)
    End Sub

    Public Sub DeleteEmployeeRecognition(ByVal ClusterCode As String, ByVal RecognitionID As Integer) Implements IHR.DeleteEmployeeRecognition
        Dim pmEmployeeRecognition As EmployeeRecognition = GetEmployeeRecognition(ClusterCode, RecognitionID)
        ' Deleting a record that is not there is reported as EntityNotExistException rather than
        ' silently ignored.
        If Not pmEmployeeRecognition Is Nothing Then
            DeleteEmployeeRecognition(pmEmployeeRecognition)
        Else
            Throw New EntityNotExistException
        End If
    End Sub

    ''' <summary>
    ''' Returns a deferred query, so the database is read only when the result is enumerated.
    ''' Callers can add further filters, as GetEmployeeRecognitions does.
    ''' </summary>
    Public Function GetEmployeeRecognitionsByPropertyCode(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmployeeRecognition)
        Dim query = (New Persistence.DBContext.EmployeeRecognitionPrst(Me.DataContext)).GetAll().Where(Function(Recognition) Recognition.ClusterCode = ClusterCode AndAlso Recognition.PropertyCode = PropertyCode)
        Return query
    End Function

    Private Function GetEmployeeRecognitions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of EmployeeRecognition)
        ' Narrows the property-level query to one employee, so the final SQL filters on cluster,
        ' property and employee number together.
        Dim query = GetEmployeeRecognitionsByPropertyCode(ClusterCode, PropertyCode).Where(Function(Recognition) Recognition.EmployeeNumber = EmployeeNumber)
        Return query
    End Function

    Private Sub ValidateInsertEmployeeRecognition(ByVal EmployeeRecognition As EmployeeRecognition)
        ' Insert and update both delegate to the same checks, so they enforce identical rules.
        ValidateEmployeeRecognition(EmployeeRecognition)
    End Sub

    Private Sub ValidateUpdateEmployeeRecognition(ByVal EmployeeRecognition As EmployeeRecognition)
        ValidateEmployeeRecognition(EmployeeRecognition)
    End Sub

    Private Sub ValidateEmployeeRecognition(ByVal EmployeeRecognition As EmployeeRecognition)
        If String.IsNullOrEmpty(EmployeeRecognition.PropertyCode) Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeRecognition, String)(Function(T) T.PropertyCode))
        End If

        If String.IsNullOrEmpty(EmployeeRecognition.EmployeeNumber) Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeRecognition, String)(Function(T) T.EmployeeNumber))
        End If

        ' Date is a value type, so comparing it to Nothing tests for the default value, 1/1/0001
        ' 00:00, which is treated as not supplied.
        If EmployeeRecognition.RecognitionDate = Nothing Then
            Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeRecognition, Date)(Function(T) T.RecognitionDate))
        End If

        ' The termination check uses the employee found by the recognition's cluster, property and
        ' employee number.
        Dim pmTerminationDate As Date? = GetEmployee(EmployeeRecognition.ClusterCode, EmployeeRecognition.PropertyCode, EmployeeRecognition.EmployeeNumber).TerminationDate
        ' A termination date is enforced only when it has a value and that value is not the
        ' default Date.
        If pmTerminationDate.HasValue AndAlso pmTerminationDate.Value <> Nothing Then
            Dim pmRecognitionDate As Date = EmployeeRecognition.RecognitionDate

            ' Comparing a Date with a Date? yields a Boolean?. Because pmTerminationDate has a
            ' value here, the result is always True or False. For example, a recognition on 15
            ' March with termination on 10 March gives True and throws. Recognition on the
            ' termination day itself gives False and is allowed, because the comparison is
            ' strictly greater.
            Dim pmRecognitionDateGreaterThanEmployeeTerminationDate As Boolean? = pmRecognitionDate > pmTerminationDate

            If pmRecognitionDateGreaterThanEmployeeTerminationDate Then
                Throw New EmployeeRecognitionDateGreaterThanEmployeeTerminationDateException
            End If
        End If
    End Sub

    Private Sub ValidateDeleteEmployeeRecognition(ByVal EmployeeRecognition As EmployeeRecognition)

    End Sub

    Private Sub InsertEmployeeRecognition(ByVal EmployeeRecognition As EmployeeRecognition, ByVal Commit As Boolean)
        ValidateInsertEmployeeRecognition(EmployeeRecognition)

        ' Commit is passed through, so a caller can queue the insert without saving it.
        Call (New Persistence.DBContext.EmployeeRecognitionPrst(Me.DataContext)).Insert(EmployeeRecognition, Commit)
    End Sub

    Private Sub UpdateEmployeeRecognition(ByVal EmployeeRecognition As EmployeeRecognition, ByVal Commit As Boolean)
        ValidateUpdateEmployeeRecognition(EmployeeRecognition)

        Call (New Persistence.DBContext.EmployeeRecognitionPrst(Me.DataContext)).Update(EmployeeRecognition, Commit)
    End Sub

    Private Sub DeleteEmployeeRecognition(ByVal EmployeeRecognition As EmployeeRecognition)
        ValidateDeleteEmployeeRecognition(EmployeeRecognition)

        ' Deletion always commits immediately. Unlike insert and update, no Commit flag is
        ' offered.
        Call (New Persistence.DBContext.EmployeeRecognitionPrst(Me.DataContext)).Delete(EmployeeRecognition, True)
    End Sub

    Public Function GetEmployeeRecognitionsByEmployeeNumber(pmClusterCode As String, pmPropertyCode As String, _
                                                            pmEmployeeNumber As String) As IQueryable(Of Object) _
                                                            Implements IHR.GetEmployeeRecognitionsByEmployeeNumber
        ' Projects each row into an anonymous type with a constant RecognitionNumber of 1. It
        ' pulls the reason names through the RecognitionReason navigation property, which Entity
        ' Framework translates into a join. Because the return type is IQueryable(Of Object),
        ' callers can read the fields only through late binding, reflection or serialization.
        Return (From R In (New Persistence.DBContext.EmployeeRecognitionPrst(Me.DataContext)).GetAll()
                Where R.ClusterCode = pmClusterCode AndAlso _
                      R.PropertyCode = pmPropertyCode AndAlso R.EmployeeNumber = pmEmployeeNumber
                Select R.ClusterCode, R.PropertyCode, R.EmployeeNumber, R.RecognitionDate, RecognitionNumber = 1, R.RecognitionReasonCode, _
                       R.RecognitionReason.RecognitionReasonName, R.RecognitionReason.RecognitionReasonNameAlternate, _
                       R.RecognitionDocument, R.RecognitionDocumentType)
    End Function

#End Region

End Class
End Namespace
