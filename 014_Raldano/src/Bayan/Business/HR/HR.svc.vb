' Keeps the previous-job history of an employee, keyed by cluster code, property code, employee
' number and start date, and also queries employee bank records by property. Each public write
' builds or loads an EmployeePrevJob entity, validates it, and hands it to an EmployeePrevJobPrst
' created over the shared DataContext. The Commit flag passed along decides whether that call
' saves at once or leaves the change pending for the caller. All lookups start from one query
' filtered by cluster, property and employee, which is then narrowed by start date to find a
' single record. A change of start date becomes a delete followed by an insert, saved together at
' the end.
Imports System.Transactions
Imports Raldano.Bayan.Business.LC
Imports Raldano.Bayan.Business.PY
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.HR.ShiftSchedule
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits Base.BusinessManagerBase
        Implements IHR

#Region "EmployeePreviousJob"

        ''' <summary>
        ''' Each stored row is projected into a PreviousJob view. Cluster, property and employee
        ''' number are copied from the arguments, which the filter already guarantees match each
        ''' row. An employee with no records gives an empty list.
        ''' </summary>
        Public Function GetEmployeePreviousJobsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of PreviousJob) Implements IHR.GetEmployeePreviousJobsView

            Return (From Job In GetEmployeePreviousJobs(ClusterCode, PropertyCode, EmployeeNumber)
                    Select New PreviousJob With {
                           .ClusterCode = ClusterCode,
                           .PropertyCode = PropertyCode,
                           .EmployeeNumber = EmployeeNumber,
                           .Employer = Job.Employer,
                           .StartDate = Job.StartDate,
                           .EndDate = Job.EndDate,
                           .Occupation = Job.Occupation,
                           .PreviousJobDocument = Job.PrevJobDocument,
                           .PreviousJobDocumentType = Job.PrevJobDocumentType,
                           .TerminationReason = Job.TerminationReason
                           }).ToList()

        End Function

        ''' <summary>
        ''' The entity is fully built and validated before the persistence object is created. Any
        ''' failed check throws first, so nothing is queued for insert.
        ''' </summary>
        Public Sub InsertEmployeePreviousJob(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As DateTime, EndDate As DateTime, Employer As String, Occupation As String, TerminationReason As String, PreviousJobDocument As Byte(), PreviousJobDocumentType As String, Commit As Boolean) Implements IHR.InsertEmployeePreviousJob

            Dim pmEmployeePreviousJob = New EmployeePrevJob With {
        .ClusterCode = ClusterCode,
        .PropertyCode = PropertyCode,
        .EmployeeNumber = EmployeeNumber,
        .StartDate = StartDate,
        .EndDate = EndDate,
        .Employer = Employer,
        .Occupation = Occupation,
        .TerminationReason = TerminationReason,
        .PrevJobDocument = PreviousJobDocument,
        .PrevJobDocumentType = PreviousJobDocumentType
        }

            ValidateInsertEmployeePreviousJob(pmEmployeePreviousJob)

            Dim _PpAcc = New EmployeePrevJobPrst(DataContext)
            _PpAcc.Insert(pmEmployeePreviousJob, Commit)
        End Sub

        Public Sub UpdateEmployeePreviousJob(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As DateTime, EndDate As DateTime, Employer As String, Occupation As String, TerminationReason As String, PreviousJobDocument As Byte(), PreviousJobDocumentType As String, OriginalStartDate As DateTime, Commit As Boolean) Implements IHR.UpdateEmployeePreviousJob

            ' Start date is part of the lookup key, so an unchanged start date allows editing the
            ' stored row in place. Otherwise the row stored under the old date A is removed and a
            ' new row under date B is added.
            If OriginalStartDate = StartDate Then
                ' StartDate is not reassigned here because it equals the original. Only the
                ' non-key fields are overwritten.
                Dim pmEmployeePreviousJob = GetEmployeePreviousJob(ClusterCode, PropertyCode, EmployeeNumber, StartDate)
                If pmEmployeePreviousJob Is Nothing Then
                    Throw New EntityNotExistException()
                End If
                pmEmployeePreviousJob.EndDate = EndDate
                pmEmployeePreviousJob.Employer = Employer
                pmEmployeePreviousJob.Occupation = Occupation
                pmEmployeePreviousJob.TerminationReason = TerminationReason
                pmEmployeePreviousJob.PrevJobDocument = PreviousJobDocument
                pmEmployeePreviousJob.PrevJobDocumentType = PreviousJobDocumentType

                ValidateUpdateEmployeePreviousJob(pmEmployeePreviousJob)

                Dim _PpAcc = New EmployeePrevJobPrst(DataContext)
                _PpAcc.Update(pmEmployeePreviousJob, Commit)
            Else
                ' Both calls pass False so neither saves on its own. Their pending changes are
                ' saved together by SaveChanges only when Commit is true; otherwise the caller
                ' must save them. The delete runs its employee check and the insert runs the full
                ' insert validation.
                DeleteEmployeePreviousJob(ClusterCode, PropertyCode, EmployeeNumber, OriginalStartDate, False)
                InsertEmployeePreviousJob(ClusterCode, PropertyCode, EmployeeNumber, StartDate, EndDate, Employer, Occupation, TerminationReason, PreviousJobDocument, PreviousJobDocumentType, False)
                If Commit Then SaveChanges(True)
            End If

        End Sub

        ''' <summary>
        ''' Throws EntityNotExistException when no row has this key. Otherwise the private overload
        ''' validates the employee and performs the delete.
        ''' </summary>
        Public Sub DeleteEmployeePreviousJob(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As DateTime, Commit As Boolean) Implements IHR.DeleteEmployeePreviousJob

            Dim pmEmployeePreviousJob = GetEmployeePreviousJob(ClusterCode, PropertyCode, EmployeeNumber, StartDate)
            If pmEmployeePreviousJob Is Nothing Then
                Throw New EntityNotExistException()
            Else
                DeleteEmployeePreviousJob(pmEmployeePreviousJob, Commit)
            End If

        End Sub

        ''' <summary>
        ''' The result is a deferred IQueryable, so nothing is read until it is enumerated. Callers
        ''' such as GetEmployeePreviousJob add the start-date filter to the same query.
        ''' </summary>
        Private Function GetEmployeePreviousJobs(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeePrevJob)
            Dim _PpAcc = New EmployeePrevJobPrst(DataContext)
            Return (From Job In _PpAcc.GetAll() Where Job.ClusterCode = ClusterCode AndAlso Job.PropertyCode = PropertyCode AndAlso Job.EmployeeNumber = EmployeeNumber)
        End Function

        ''' <summary>
        ''' SingleOrDefault returns Nothing when no row has this start date and throws if more than
        ''' one does. The duplicate check in insert validation stops a second row with the same
        ''' start date from being added through the key-based insert.
        ''' </summary>
        Private Function GetEmployeePreviousJob(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As DateTime) As EmployeePrevJob
            Dim _PpAcc = New EmployeePrevJobPrst(DataContext)
            Return (From Job In GetEmployeePreviousJobs(ClusterCode, PropertyCode, EmployeeNumber) Where Job.StartDate = StartDate).SingleOrDefault()
        End Function

        ''' <summary>
        ''' Checks run in this order: required cluster and property, then required start date, then
        ''' duplicate key, and finally the checks shared with update.
        ''' </summary>
        Private Sub ValidateInsertEmployeePreviousJob(EmployeePreviousJob As EmployeePrevJob)

            If String.IsNullOrWhiteSpace(EmployeePreviousJob.ClusterCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As EmployeePrevJob) T.ClusterCode))
            End If

            If String.IsNullOrWhiteSpace(EmployeePreviousJob.PropertyCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As EmployeePrevJob) T.PropertyCode))
            End If


            ' Comparing a DateTime with Nothing tests for its default value, DateTime.MinValue, so
            ' a date that was never set counts as missing.
            If EmployeePreviousJob.StartDate = Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As EmployeePrevJob) T.StartDate))
            End If

            ' An existing row with the same cluster, property, employee and start date makes the
            ' new one a duplicate, reported against StartDate.
            If GetEmployeePreviousJob(EmployeePreviousJob.ClusterCode, EmployeePreviousJob.PropertyCode, EmployeePreviousJob.EmployeeNumber, EmployeePreviousJob.StartDate) IsNot Nothing Then
                Throw New DuplicateKeyException(MainHelper.GetPropertyName(Function(T As EmployeePrevJob) T.StartDate))
            End If

            ValidateEmployeePreviousJob(EmployeePreviousJob)

        End Sub

        Private Sub ValidateUpdateEmployeePreviousJob(EmployeePreviousJob As EmployeePrevJob)
            ValidateEmployeePreviousJob(EmployeePreviousJob)

        End Sub

        ''' <summary>
        ''' Used by both insert and update. It runs the employee-level checks and then rejects an
        ''' end date before the start date. Equal dates pass, for example a job that starts and ends
        ''' on the same day.
        ''' </summary>
        Private Sub ValidateEmployeePreviousJob(ByRef EmployeePreviousJob As EmployeePrevJob)

            EmployeeProfileCommonValidation(EmployeePreviousJob.ClusterCode, EmployeePreviousJob.PropertyCode, EmployeePreviousJob.EmployeeNumber)

            If EmployeePreviousJob.StartDate > EmployeePreviousJob.EndDate Then
                Throw New EndDateLessThanStartDateException()
            End If

        End Sub

        ''' <summary>
        ''' A delete is checked only at the employee level. No date rules apply.
        ''' </summary>
        Private Sub ValidateDeleteEmployeePreviousJob(EmployeePreviousJob As EmployeePrevJob)
            EmployeeProfileCommonValidation(EmployeePreviousJob.ClusterCode, EmployeePreviousJob.PropertyCode, EmployeePreviousJob.EmployeeNumber)
        End Sub

        Private Sub DeleteEmployeePreviousJob(EmployeePreviousJob As EmployeePrevJob, Commit As Boolean)
            ValidateDeleteEmployeePreviousJob(EmployeePreviousJob)
            Dim _PpAcc = New EmployeePrevJobPrst(DataContext)
            _PpAcc.Delete(EmployeePreviousJob, Commit)
        End Sub

        ''' <summary>
        ''' This entity overload skips the required-field and duplicate checks of the
        ''' parameter-based insert. It runs only the shared checks and always commits immediately.
        ''' </summary>
        Public Sub InsertEmployeePreviousJob(pmEmployeePreviousJob As EmployeePrevJob) Implements IHR.InsertEmployeePreviousJob

            ValidateEmployeePreviousJob(pmEmployeePreviousJob)

            Dim _PpAcc = New EmployeePrevJobPrst(DataContext)
            _PpAcc.Insert(pmEmployeePreviousJob, True)
        End Sub

        ''' <summary>
        ''' Updates the given entity as passed, with no lookup by key, and always commits.
        ''' </summary>
        Public Sub UpdateEmployeePreviousJob(pmEmployeePreviousJob As EmployeePrevJob) Implements IHR.UpdateEmployeePreviousJob

            ValidateEmployeePreviousJob(pmEmployeePreviousJob)

            Dim _PpAcc = New EmployeePrevJobPrst(DataContext)
            _PpAcc.Update(pmEmployeePreviousJob, True)
        End Sub

        ''' <summary>
        ''' Deletes the given entity directly without running ValidateDeleteEmployeePreviousJob, and
        ''' always commits.
        ''' </summary>
        Public Sub DeleteEmployeePreviousJob(pmEmployeePreviousJob As EmployeePrevJob) Implements IHR.DeleteEmployeePreviousJob
            Dim _PpAcc = New EmployeePrevJobPrst(DataContext)
            _PpAcc.Delete(pmEmployeePreviousJob, True)
        End Sub

#End Region

        ''' <summary>
        ''' Returns a deferred query over all bank records of one cluster and property. It has no
        ''' employee filter, so callers can narrow it further before it is run.
        ''' </summary>
        Public Function GetEmployeeSalaryTransfersByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeeBank) Implements IHR.GetEmployeeSalaryTransfersByPropertyCode
            Dim EmployeeBankPR As EmployeeBankPrst = New EmployeeBankPrst(DataContext)
            Return (From b In EmployeeBankPR.GetAll Where b.ClusterCode = ClusterCode AndAlso b.PropertyCode = PropertyCode)
        End Function

    End Class

End Namespace
