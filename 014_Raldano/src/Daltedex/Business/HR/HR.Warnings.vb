' Manages employee warning records for the HR business manager. Public methods either build an
' EmployeeWarning from the given fields or load one by cluster code and warning ID. They then pass
' it to private overloads that validate it and hand it to EmployeeWarningPrst on the shared
' DataContext, committing at once. Update and delete both load the record first and throw
' EntityNotExistException when no match exists. Validation checks the required fields and that no
' warning is dated after the employee's termination.
Option Strict On
Option Explicit On

Imports System.Data.Entity

Imports Raldano.Core
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces.HR

Namespace Daltedex.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR

        'Employee Warning
        Public Function GetEmployeeWarning(ClusterCode As String, WarningID As Integer) As EmployeeWarning Implements IHR.GetEmployeeWarning
            ' SingleOrDefault yields Nothing when no warning matches, which the update and delete
            ' paths turn into EntityNotExistException; it throws if two warnings share the same
            ' cluster code and warning ID.
            Return (From Warning In New EmployeeWarningPrst(DataContext).GetAll _
                    Where Warning.ClusterCode = ClusterCode _
                        AndAlso Warning.WarningID = WarningID).SingleOrDefault
        End Function

        ''EmployeeWarning Insert Function.
        Public Sub InsertEmployeeWarning(ClusterCode As String, _
                                    PropertyCode As String, _
                                    EmployeeNumber As String, _
                                    WarningDate As DateTime, _
                                    WarningTypeCode As String, _
                                    WarningReasonCode As String, _
                                    WarningDocument As Byte(), _
                                    WarningDocumentType As String, _
                                    WarningDescription As String, _
                                       RequestedByPropertyCode As String, _
                                       RequestedByNumber As String) Implements IHR.InsertEmployeeWarning
            ' WarningID is not set here. Only PropertyCode, EmployeeNumber, WarningDate and
            ' WarningTypeCode are required by validation, so the reason code, document, document
            ' type and description may arrive empty.
            InsertEmployeeWarning(New EmployeeWarning With {.ClusterCode = ClusterCode, _
                                                            .PropertyCode = PropertyCode, _
                                                            .EmployeeNumber = EmployeeNumber, _
                                                            .WarningDate = WarningDate, _
                                                            .WarningTypeCode = WarningTypeCode, _
                                                            .WarningReasonCode = WarningReasonCode, _
                                                            .WarningDocument = WarningDocument, _
                                                            .WarningDocumentType = WarningDocumentType, _
                                                            .WarningDescription = WarningDescription, _
                                                            .RequestedByPropertyCode = RequestedByPropertyCode, _
                                                            .RequestedByNumber = RequestedByNumber}, True)
        End Sub

        ''EmployeeWarning Update Function.
        Public Sub UpdateEmployeeWarning(ClusterCode As String, _
                                     WarningID As Integer, _
                                     WarningDate As DateTime, _
                                     WarningTypeCode As String, _
                                     WarningReasonCode As String, _
                                     WarningDocument As Byte(), _
                                     WarningDocumentType As String, _
                                     WarningDescription As String, _
                                        RequestedByPropertyCode As String, _
                                        RequestedByNumber As String) Implements IHR.UpdateEmployeeWarning
            ' Only the date, type, reason, document, description and requester fields are
            ' overwritten. The loaded record keeps its ClusterCode, PropertyCode, EmployeeNumber
            ' and WarningID, so a warning cannot be moved to another employee through this method.
            Dim mEmployeeWarning = GetEmployeeWarning(ClusterCode, WarningID)
            If mEmployeeWarning Is Nothing Then
                Throw New Entities.Extensions.EntityNotExistException
            End If
            mEmployeeWarning.WarningDate = WarningDate
            mEmployeeWarning.WarningTypeCode = WarningTypeCode
            mEmployeeWarning.WarningReasonCode = WarningReasonCode
            mEmployeeWarning.WarningDocument = WarningDocument
            mEmployeeWarning.WarningDocumentType = WarningDocumentType
            mEmployeeWarning.WarningDescription = WarningDescription
            mEmployeeWarning.RequestedByPropertyCode = RequestedByPropertyCode
            mEmployeeWarning.RequestedByNumber = RequestedByNumber


            ' Validation runs on the already modified entity, so the termination-date check uses
            ' the new WarningDate rather than the stored one.
            UpdateEmployeeWarning(mEmployeeWarning, True)
        End Sub

        ''EmployeeWarning Delete Function.
        Public Sub DeleteEmployeeWarning(ClusterCode As String, WarningID As Integer) Implements IHR.DeleteEmployeeWarning
            ''Get EmployeeWarning.
            Dim mEmployeeWarning = GetEmployeeWarning(ClusterCode, WarningID)
            ' A missing warning raises the same exception as in the update path rather than being
            ' ignored.
            If mEmployeeWarning IsNot Nothing Then
                ''Delete the EmployeeWarning
                DeleteEmployeeWarning(mEmployeeWarning)
            Else
                Throw New Entities.Extensions.EntityNotExistException
            End If
        End Sub

        Public Function GetEmployeeWarningsByPropertyCode(ClusterCode As String, _
                                                           PropertyCode As String) As IQueryable(Of EmployeeWarning)
            ' The result is an unexecuted query, so callers can compose further filters, as
            ' GetEmployeeWarnings does, before anything is read.
            Return From Warning In New EmployeeWarningPrst(DataContext).GetAll _
                   Where Warning.ClusterCode = ClusterCode AndAlso Warning.PropertyCode = PropertyCode
        End Function

        'GetEmployeeWarnings
        Private Function GetEmployeeWarnings(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of EmployeeWarning)
            ' Narrows the property-level query to one employee by adding a further Where clause,
            ' still without executing it.
            Return From Warning In GetEmployeeWarningsByPropertyCode(ClusterCode, PropertyCode) _
                   Where Warning.EmployeeNumber = EmployeeNumber
        End Function


        Private Sub ValidateInsertEmployeeWarning(EmployeeWarning As EmployeeWarning)

            ' Insert and update share one rule set, so a rule added to ValidateEmployeeWarning
            ' applies to both.
            ValidateEmployeeWarning(EmployeeWarning)
        End Sub

        Private Sub ValidateUpdateEmployeeWarning(EmployeeWarning As EmployeeWarning)

            ValidateEmployeeWarning(EmployeeWarning)
        End Sub

        Private Sub ValidateEmployeeWarning(EmployeeWarning As EmployeeWarning)


            ' The checks run in this order, and only the first missing field is reported. Each
            ' exception is given the property selected by the lambda through
            ' MainHelper.GetPropertyName, not a hard-coded string.
            If String.IsNullOrEmpty(EmployeeWarning.PropertyCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeWarning, String)(Function(T) T.PropertyCode))
            End If
            If String.IsNullOrEmpty(EmployeeWarning.EmployeeNumber) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeWarning, String)(Function(T) T.EmployeeNumber))
            End If
            ' For a DateTime, comparing with Nothing means comparing with its default value
            ' (DateTime.MinValue), so an unset date is rejected.
            If EmployeeWarning.WarningDate = Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeWarning, DateTime)(Function(T) T.WarningDate))
            End If
            If String.IsNullOrEmpty(EmployeeWarning.WarningTypeCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeWarning, String)(Function(T) T.WarningTypeCode))
            End If

            ' The employee is looked up with the warning's own cluster, property and employee
            ' keys. This lookup comes after the required-field checks, so the property code and
            ' employee number used here are already known to be non-empty.
            Dim mEmployeeTerminationDate = GetEmployee(EmployeeWarning.ClusterCode, EmployeeWarning.PropertyCode, EmployeeWarning.EmployeeNumber).TerminationDate
            ' A termination date that is either absent or equal to the default value is treated as
            ' "not terminated", and no date limit applies in either case.
            If mEmployeeTerminationDate.HasValue AndAlso mEmployeeTerminationDate.Value <> Nothing Then
                ' The comparison includes the time part, and equality is allowed. A warning
                ' stamped at the exact termination moment passes. A warning stamped ten hours
                ' later on a termination day stored at midnight throws.
                If EmployeeWarning.WarningDate > mEmployeeTerminationDate Then
                    Throw New EmployeeWarningDateGreaterThanEmployeeTerminationDateException()
                End If
            End If

        End Sub

        ''' <summary>
        ''' No delete rules exist, so deletion proceeds once the warning has been found.
        ''' </summary>
        Private Sub ValidateDeleteEmployeeWarning(EmployeeWarning As EmployeeWarning)

        End Sub

        'EmployeeWarning Insert Function.
        Private Sub InsertEmployeeWarning(EmployeeWarning As EmployeeWarning, Commit As Boolean)
            ''Validations
            ValidateInsertEmployeeWarning(EmployeeWarning)

            ''Insert.
            Call (New EmployeeWarningPrst(DataContext)).Insert(EmployeeWarning, Commit)
        End Sub

        'EmployeeWarning Update Function.
        Private Sub UpdateEmployeeWarning(EmployeeWarning As EmployeeWarning, Commit As Boolean)
            ''Validations
            ValidateUpdateEmployeeWarning(EmployeeWarning)

            ''Update.
            Call (New EmployeeWarningPrst(DataContext)).Update(EmployeeWarning, Commit)
        End Sub


        'EmployeeWarning Delete Function.
        Private Sub DeleteEmployeeWarning(EmployeeWarning As EmployeeWarning)
            ''Validations
            ValidateDeleteEmployeeWarning(EmployeeWarning)

            ''Delete.
            Call (New EmployeeWarningPrst(DataContext)).Delete(EmployeeWarning, True)
        End Sub

    End Class
End Namespace
