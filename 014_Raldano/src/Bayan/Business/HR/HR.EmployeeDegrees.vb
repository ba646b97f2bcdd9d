' Maintains an employee's degree records by inserting, updating, deleting and listing them through
' an EmployeeDegreePrst built on the shared DataContext. The public entry points build or fetch an
' EmployeeDegree, run it through a validation chain, and then pass it to the persistence object
' with a Commit flag that decides whether the change is saved at once. A record is found by
' cluster code, property code, employee number and degree year. That lookup drives the existence
' checks for update and delete and the duplicate check for insert. The insert, field-based update
' and delete paths all finish their validation in EmployeeProfileCommonValidation for the
' employee's identifying codes.
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities
Imports Raldano.Core
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

#Region "EmployeeDegree Related methods:"

#Region "Manipulation related methods (Add, Update, Delete)"

    'HXC Ignore 
    Public Sub InsertEmployeeDegree(
                            ByVal ClusterCode As String,
                            ByVal PropertyCode As String,
                            ByVal EmployeeNumber As String,
                            ByVal DegreeYear As Integer,
                            ByVal CountryCode As String,
                            ByVal DegreeCode As String,
                            ByVal Specialty As String,
                            ByVal Institute As String,
                            ByVal DegreeDocument As Byte(),
                            ByVal DegreeDocumentType As String,
                            ByVal Commit As Boolean) Implements IHR.InsertEmployeeDegree
        ' Every argument is copied onto a new entity before validation, so the validators and the
        ' duplicate check see the values that will be stored.
        Dim EmployeeDegree As New EmployeeDegree
        EmployeeDegree.ClusterCode = ClusterCode
        EmployeeDegree.PropertyCode = PropertyCode
        EmployeeDegree.EmployeeNumber = EmployeeNumber
        EmployeeDegree.DegreeYear = DegreeYear
        EmployeeDegree.CountryCode = CountryCode
        EmployeeDegree.DegreeCode = DegreeCode
        EmployeeDegree.Specialty = Specialty
        EmployeeDegree.Institute = Institute
        EmployeeDegree.DegreeDocument = DegreeDocument
        EmployeeDegree.DegreeDocumentType = DegreeDocumentType
        ' Validation throws before Insert is reached, so a rejected record adds nothing to the
        ' DataContext from this call.
        ValidateInsertEmployeeDegree(EmployeeDegree)
        Dim EmployeeDegreeDB As EmployeeDegreePrst = New EmployeeDegreePrst(DataContext)
        ' When Commit is False the insert stays pending until a later save, which lets
        ' UpdateEmployeeDegree batch it with a delete.
        EmployeeDegreeDB.Insert(EmployeeDegree, Commit)
    End Sub

    Public Sub UpdateEmployeeDegree(
                            ByVal ClusterCode As String,
                            ByVal PropertyCode As String,
                            ByVal EmployeeNumber As String,
                            ByVal DegreeYear As Integer,
                            ByVal CountryCode As String,
                            ByVal DegreeCode As String,
                            ByVal Specialty As String,
                            ByVal Institute As String,
                            ByVal DegreeDocument As Byte(),
                            ByVal DegreeDocumentType As String,
                            ByVal OriginalDegreeYear As Integer,
                            ByVal Commit As Boolean) Implements IHR.UpdateEmployeeDegree
        ' The record is fetched by the new DegreeYear, but only the same-year branch uses it.
        Dim EmployeeDegree = GetEmployeeDegree(ClusterCode, PropertyCode, EmployeeNumber, DegreeYear)

        ' The degree year is part of the lookup key, so changing it is done as a delete plus an
        ' insert. For example, with OriginalDegreeYear 2010 and DegreeYear 2012, the 2010 record
        ' is deleted, a 2012 record is inserted, and both are saved together.
        If OriginalDegreeYear = DegreeYear Then
            ' If no record exists for that year, EntityNotExistException is raised instead of a
            ' new record being created.
            If EmployeeDegree Is Nothing Then Throw New EntityNotExistException
            ' The key fields are left as found; only the descriptive fields and the document are
            ' overwritten.
            EmployeeDegree.DegreeCode = DegreeCode
            EmployeeDegree.CountryCode = CountryCode
            EmployeeDegree.Specialty = Specialty
            EmployeeDegree.Institute = Institute
            EmployeeDegree.DegreeDocument = DegreeDocument
            EmployeeDegree.DegreeDocumentType = DegreeDocumentType
            ValidateUpdateEmployeeDegree(EmployeeDegree)
            Dim EmployeeDegreeDB As EmployeeDegreePrst = New EmployeeDegreePrst(DataContext)
            EmployeeDegreeDB.Update(EmployeeDegree, Commit)
        Else
            '23/02/2014
            DeleteEmployeeDegree(ClusterCode, PropertyCode, EmployeeNumber, OriginalDegreeYear, False)
            ' The insert runs full insert validation, including the duplicate check against the
            ' new year.
            InsertEmployeeDegree(ClusterCode, PropertyCode, EmployeeNumber, DegreeYear, CountryCode, DegreeCode, Specialty, Institute, DegreeDocument, DegreeDocumentType, False)
            ' Both steps were staged with Commit False, so a single save applies them together
            ' when the caller asks to commit.
            If Commit Then SaveChanges(True)
        End If
    End Sub

    'HXC Ignore 
    Public Sub DeleteEmployeeDegree(
                            ByVal ClusterCode As String,
                            ByVal PropertyCode As String,
                            ByVal EmployeeNumber As String,
                            ByVal DegreeYear As Integer,
                            ByVal Commit As Boolean) Implements IHR.DeleteEmployeeDegree
        ' Looks up the record by its full key and deletes it through the private overload, which
        ' runs the delete validation first.
        Dim EmployeeDegree = GetEmployeeDegree(ClusterCode, PropertyCode, EmployeeNumber, DegreeYear)
        If EmployeeDegree IsNot Nothing Then
            DeleteEmployeeDegree(EmployeeDegree, Commit)
        Else
            ' A missing record is reported as an error, not silently ignored.
            Throw New EntityNotExistException
        End If
    End Sub

#End Region

#Region "Validation Methods"

    Private Function GetEmployeeDegrees(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of EmployeeDegree)
        Dim EmployeeDegreeDB As EmployeeDegreePrst = New EmployeeDegreePrst(DataContext)
        ' Returns a deferred query filtered to a single employee. Nothing is read until the caller
        ' enumerates it.
        Return EmployeeDegreeDB.GetAll().Where(Function(Degree) Degree.ClusterCode = ClusterCode And Degree.PropertyCode = PropertyCode And Degree.EmployeeNumber = EmployeeNumber)
    End Function

    Private Function GetEmployeeDegree(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal DegreeYear As Integer) As EmployeeDegree
        ' SingleOrDefault gives Nothing when no degree exists for the year and throws if more than
        ' one row matches.
        Return GetEmployeeDegrees(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(Degree) Degree.DegreeYear = DegreeYear).SingleOrDefault
    End Function

    Private Sub ValidateInsertEmployeeDegree(ByVal EmployeeDegree As EmployeeDegree)
        If String.IsNullOrWhiteSpace(EmployeeDegree.ClusterCode) Then
            Throw New Entities.Extensions.RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDegree, String)(Function(T) T.ClusterCode))
        End If

        If String.IsNullOrWhiteSpace(EmployeeDegree.PropertyCode) Then
            Throw New Entities.Extensions.RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDegree, String)(Function(T) T.PropertyCode))
        End If

        ' A year of 0 counts as missing. A negative year passes here but is rejected later by
        ' ValidateEmployeeDegree with InvalidValueException.
        If String.IsNullOrWhiteSpace(EmployeeDegree.DegreeYear) Or EmployeeDegree.DegreeYear = 0 Then
            Throw New Entities.Extensions.RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDegree, Integer)(Function(T) T.DegreeYear))
        End If

        ' The duplicate check uses the same four-field lookup that update and delete use, so each
        ' employee may hold one degree per year.
        If GetEmployeeDegree(EmployeeDegree.ClusterCode, EmployeeDegree.PropertyCode, EmployeeDegree.EmployeeNumber, EmployeeDegree.DegreeYear) IsNot Nothing Then
            Throw New Entities.Extensions.DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeDegree, Integer)(Function(T) T.DegreeYear))
        End If

        ' The required-key and duplicate checks come first, then the rules that insert shares with
        ' update.
        ValidateEmployeeDegree(EmployeeDegree)

    End Sub

    ''' <summary>
    ''' Update adds no checks of its own, because the key fields are not changed on the update path.
    ''' </summary>
    Private Sub ValidateUpdateEmployeeDegree(ByVal EmployeeDegree As EmployeeDegree)

        ValidateEmployeeDegree(EmployeeDegree)

    End Sub

    Private Sub ValidateEmployeeDegree(ByVal EmployeeDegree As EmployeeDegree)
        ' The employee's cluster, property and number are checked by the shared profile validation
        ' before any degree-specific rule.
        EmployeeProfileCommonValidation(EmployeeDegree.ClusterCode, EmployeeDegree.PropertyCode, EmployeeDegree.EmployeeNumber)

        If String.IsNullOrWhiteSpace(EmployeeDegree.DegreeCode) Then
            Throw New Entities.Extensions.RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDegree, String)(Function(T) T.DegreeCode))
        End If

        If String.IsNullOrWhiteSpace(EmployeeDegree.CountryCode) Then
            Throw New Entities.Extensions.RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDegree, String)(Function(T) T.CountryCode))
        End If

        ' Zero is not rejected here, so an updated record keeps whatever year it was fetched with.
        If EmployeeDegree.DegreeYear < 0 Then
            Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Of EmployeeDegree, Integer)(Function(T) T.DegreeYear))
        End If
    End Sub

    Private Sub ValidateDeleteEmployeeDegree(ByVal EmployeeDegree As EmployeeDegree)
        ' Delete checks only the employee identity; the degree fields of a record being removed
        ' are not validated.
        EmployeeProfileCommonValidation(EmployeeDegree.ClusterCode, EmployeeDegree.PropertyCode, EmployeeDegree.EmployeeNumber)
    End Sub

#End Region

    Private Sub DeleteEmployeeDegree(ByVal EmployeeDegree As EmployeeDegree, ByVal Commit As Boolean)
        ' Validation runs before the persistence object is created, so a failure leaves the record
        ' in place.
        ValidateDeleteEmployeeDegree(EmployeeDegree)
        Dim EmployeeDegreeDB As EmployeeDegreePrst = New EmployeeDegreePrst(DataContext)
        EmployeeDegreeDB.Delete(EmployeeDegree, Commit)
    End Sub

    ''' <summary>
    ''' Returns an employee's degrees as anonymous rows that add country and degree names from the
    ''' related Country and Degree entities. The rows are typed as Object, so callers read them
    ''' without the entity type.
    ''' </summary>
    Public Function GetEmployeeEductaions(ByVal pmClusterCode As String, ByVal pmPropertyCode As String, ByVal pmEmployeeNumber As String) As IQueryable(Of Object) Implements IHR.GetEmployeeEductaions
        Dim EmployeeDegreeDB As EmployeeDegreePrst = New EmployeeDegreePrst(DataContext)

        ' The filter is the same one GetEmployeeDegrees uses, but the projection also carries the
        ' document bytes and alternate names for display.
        Return EmployeeDegreeDB.GetAll.Where(Function(C) C.ClusterCode = pmClusterCode AndAlso
                                             C.PropertyCode = pmPropertyCode AndAlso
                                               (C.EmployeeNumber = pmEmployeeNumber)).
                                    Select(Function(C) New With {C.ClusterCode, C.PropertyCode, C.EmployeeNumber, C.CountryCode, C.Country.CountryName,
                                                                        C.Country.CountryNameAlternate, C.DegreeCode, C.Degree.DegreeName,
                                                                        C.Degree.DegreeNameAlternate, C.DegreeYear, C.DegreeDocumentType,
                                                                        C.DegreeDocument, C.Institute, C.Specialty})
    End Function

    Public Sub UpdateEmployeeDegree(ByRef EmployeeDegree As EmployeeDegree, ByVal Commit As Boolean) Implements IHR.UpdateEmployeeDegree
        Dim EmployeeDegreeDB As EmployeeDegreePrst = New EmployeeDegreePrst(DataContext)

        ' This overload validates through a variant that takes the update transaction type, not
        ' through ValidateUpdateEmployeeDegree.
        ValidateEmployeeDegree(EmployeeDegree, Raldano.Bayan.Entities.Extensions.Constants.TransTypeEnum.Update)

        ' The entity passed in is saved as given, so the caller is responsible for any key
        ' changes, because the delete-and-insert path is not used here.
        EmployeeDegreeDB.Update(EmployeeDegree, Commit)
    End Sub

#End Region


End Class
End Namespace
