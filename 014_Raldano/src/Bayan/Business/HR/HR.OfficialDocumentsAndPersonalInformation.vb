' Handles employees' and dependants' official documents and the employee personal-information
' profile, all through persistence classes built on the shared DataContext. Single-argument
' inserts pass on to an overload with True. Updates validate first and persist only if no
' exception is thrown, while delete goes straight to persistence. Document validation checks
' duplicates on insert only, then reads the document type's flags to decide whether the number and
' expiry date are required. Personal information is read into a flat view. It is written back by
' copying scalar fields, adding missing language and nationality links, and removing links the
' view no longer lists.
Imports System.Data.Entity
Imports System.Linq.Expressions
Imports System.Transactions
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Business.HR.Validation
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Ordering
Imports Raldano.Bayan.Entities.Extensions.SP.HR
Imports Raldano.Bayan.Entities.Extensions.Validation
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Reports.HR
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR

#Region "Employee Official Documents"

        ''' <summary>
        ''' Builds a query and does not run it; nothing hits the store until the caller enumerates
        ''' it. A call such as Any in the duplicate check runs it there. A new persistence object is
        ''' created per call.
        ''' </summary>
        Public Function GetEmployeeOfficialDocuments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of EmployeeOfficialDocument) Implements IHR.GetEmployeeOfficialDocuments
            Return New EmployeeOfficialDocumentPrst(DataContext).GetAll().Where(Function(D) _
                    D.ClusterCode = ClusterCode AndAlso _
                    D.PropertyCode = PropertyCode AndAlso _
                    D.EmployeeNumber = EmployeeNumber)
        End Function

        ''' <summary>
        ''' Hands on to the two-argument overload with True as the second argument.
        ''' </summary>
        Public Sub InsertEmployeeOfficialDocument(ByRef pmEmployeeOfficialDocument As EmployeeOfficialDocument) Implements IHR.InsertEmployeeOfficialDocument
            InsertEmployeeOfficialDocument(pmEmployeeOfficialDocument, True)
        End Sub

        ''' <summary>
        ''' Validation in Update mode skips the duplicate check, so a saved document does not clash
        ''' with itself. The document-number and expiry-date rules still apply before Update runs.
        ''' </summary>
        Public Sub UpdateEmployeeOfficialDocument(ByRef pmEmployeeOfficialDocument As EmployeeOfficialDocument) Implements IHR.UpdateEmployeeOfficialDocument
            ValidateEmployeeOfficialDocument(Constants.TransTypeEnum.Update, pmEmployeeOfficialDocument)
            Dim D As New EmployeeOfficialDocumentPrst(DataContext)
            D.Update(pmEmployeeOfficialDocument, True)
        End Sub

        ''' <summary>
        ''' No validation is done before deleting; the record is handed straight to the persistence
        ''' class.
        ''' </summary>
        Public Sub DeleteEmployeeOfficialDocument(ByRef pmEmployeeOfficialDocument As EmployeeOfficialDocument) Implements IHR.DeleteEmployeeOfficialDocument
            Dim D As New EmployeeOfficialDocumentPrst(DataContext)
            D.Delete(pmEmployeeOfficialDocument, True)
        End Sub

        ''' <summary>
        ''' An insert is a duplicate if the same cluster, property and employee already holds a
        ''' document of the same DocumentTypeCode. For example, an employee who already has a type 3
        ''' document cannot insert a second type 3, and a DuplicateKeyException naming
        ''' DocumentTypeCode is thrown.
        ''' </summary>
        Private Sub ValidateEmployeeOfficialDocument(ByVal pmTransType As Constants.TransTypeEnum, ByVal pmOfficialDocument As EmployeeOfficialDocument)
            If pmTransType = Constants.TransTypeEnum.Insert Then
                'check duplicate
                If GetEmployeeOfficialDocuments(pmOfficialDocument.ClusterCode, pmOfficialDocument.PropertyCode, pmOfficialDocument.EmployeeNumber).Any(Function(x) x.DocumentTypeCode = pmOfficialDocument.DocumentTypeCode) Then
                    Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeOfficialDocument, Integer)(Function(T As EmployeeOfficialDocument) T.DocumentTypeCode))
                End If
            End If

            ' The required-field rules come from the document type, not the document. Unlike the
            ' dependant version, no EmployeeProfileCommonValidation call is made first.
            Dim OfficialDocumentType = GetST.GetOfficialDocumentType(pmOfficialDocument.ClusterCode, pmOfficialDocument.PropertyCode, pmOfficialDocument.DocumentTypeCode)

            ' Nothing and "" both count as missing, but only when the type demands a number.
            ' Checks run in order, so a document missing both fields reports DocumentNumber first.
            If String.IsNullOrEmpty(pmOfficialDocument.DocumentNumber) AndAlso OfficialDocumentType.DocumentNumberRequired Then
                'required field validation - document number
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeOfficialDocument, String)(Function(T As EmployeeOfficialDocument) T.DocumentNumber))
            End If

            ' dknull is the default DateTime, 01/01/0001 00:00. An expiry date that is empty or
            ' equal to it counts as not entered.
            Dim dknull As New DateTime
            ' A real date such as 2030-05-01 passes. Nothing or the default date fails only when
            ' the type has ExpiryDateRequired set.
            If pmOfficialDocument.ExpiryDate.GetValueOrDefault = dknull AndAlso OfficialDocumentType.ExpiryDateRequired Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeOfficialDocument, DateTime?)(Function(T As EmployeeOfficialDocument) T.ExpiryDate))
            End If

        End Sub

#End Region

#Region "Employee Dependent Official Documents"

        ''' <summary>
        ''' Hands on to the two-argument overload with True, in the same way as the
        ''' employee-document insert.
        ''' </summary>
        Public Sub InsertEmployeeDependantOfficialDocument(ByRef pmEmployeeDependantOfficialDocument As EmployeeDependantOfficialDocument) Implements IHR.InsertEmployeeDependantOfficialDocument
            InsertEmployeeDependantOfficialDocument(pmEmployeeDependantOfficialDocument, True)
        End Sub

        ''' <summary>
        ''' Same pattern as the employee-document update: validate in Update mode, then persist only
        ''' if no exception was thrown.
        ''' </summary>
        Public Sub UpdateEmployeeDependantOfficialDocument(ByRef pmEmployeeDependantOfficialDocument As EmployeeDependantOfficialDocument) Implements IHR.UpdateEmployeeDependantOfficialDocument
            ValidateEmployeeDependantOfficialDocument(Constants.TransTypeEnum.Update, pmEmployeeDependantOfficialDocument)
            Dim D As New EmployeeDependantOfficialDocumentPrst(DataContext)
            D.Update(pmEmployeeDependantOfficialDocument, True)
        End Sub

        ''' <summary>
        ''' The owning employee is checked with EmployeeProfileCommonValidation before any document
        ''' rule.
        ''' </summary>
        Private Sub ValidateEmployeeDependantOfficialDocument(ByVal pmTransType As Constants.TransTypeEnum, ByVal pmOfficialDocument As EmployeeDependantOfficialDocument)
            EmployeeProfileCommonValidation(pmOfficialDocument.ClusterCode, pmOfficialDocument.PropertyCode, pmOfficialDocument.EmployeeNumber)

            ' DependantNumber is part of the duplicate scope, so two dependants of one employee
            ' may each hold a document of the same type. A single dependant may not hold two.
            If pmTransType = Constants.TransTypeEnum.Insert Then
                'check duplicate
                If GetEmployeeDependantOfficialDocuments(pmOfficialDocument.ClusterCode, pmOfficialDocument.PropertyCode, pmOfficialDocument.EmployeeNumber, pmOfficialDocument.DependantNumber).Any(Function(x) x.DocumentTypeCode = pmOfficialDocument.DocumentTypeCode) Then
                    Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeDependantOfficialDocument, Integer)(Function(T As EmployeeDependantOfficialDocument) T.DocumentTypeCode))
                End If
            End If

            ' Looks up the type's required flags by cluster, property and DocumentTypeCode, as the
            ' employee version does.
            Dim OfficialDocumentType = GetST.GetOfficialDocumentType(pmOfficialDocument.ClusterCode, pmOfficialDocument.PropertyCode, pmOfficialDocument.DocumentTypeCode)

            If String.IsNullOrEmpty(pmOfficialDocument.DocumentNumber) AndAlso OfficialDocumentType.DocumentNumberRequired Then
                'required field validation - document number
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDependantOfficialDocument, String)(Function(T As EmployeeDependantOfficialDocument) T.DocumentNumber))
            End If

            ' Same sentinel as the employee version: Nothing and 01/01/0001 00:00 both count as no
            ' expiry date.
            Dim dknull As New DateTime
            If pmOfficialDocument.ExpiryDate.GetValueOrDefault = dknull AndAlso OfficialDocumentType.ExpiryDateRequired Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDependantOfficialDocument, DateTime?)(Function(T As EmployeeDependantOfficialDocument) T.ExpiryDate))
            End If
        End Sub

#End Region

#Region "Employee Profile | Personal Information"

        ''' <summary>
        ''' Flattens the employee record into the view. MinistryOfLaborNumber comes from MINumber
        ''' and SocialSecurityNumber from SSNumber. UpdateEmployeePersonalInformation copies the
        ''' same fields back, so a field added here must be added there too.
        ''' </summary>
        Public Function GetEmployeePersonalInformationView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As PersonalInforamtion Implements IHR.GetEmployeePersonalInformationView
            Dim Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            Dim View As New PersonalInforamtion With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, _
                                               .City = Employee.City, .HomeAddress = Employee.Address, .HomePhone = Employee.HomePhone, _
                                               .MobileNumber = Employee.MobileNumber, .Email = Employee.Email, _
                                               .BusinessEmail = Employee.BusinessEmail, .POBox = Employee.POBox, .PostalCode = Employee.PostalCode, _
                                               .EmergencyContact = Employee.EmergencyContact, .NationalityCode = Employee.NationalityCode, _
                                               .NationalNumber = Employee.NationalNumber, .HealthStateCode = Employee.HealthStateCode, _
                                               .BloodTypeCode = Employee.BloodTypeCode, .MinistryOfLaborNumber = Employee.MINumber, _
                                               .SocialSecurityNumber = Employee.SSNumber, .IncomeTaxNumber = Employee.IncomeTaxNumber}

            ' Link rows are turned into their Language and Nationality entities; ToList
            ' materialises each collection before the loop. Both lists are always created, so an
            ' employee without links gives empty lists rather than Nothing.
            With View
                .Languages = New List(Of Language)
                For Each EmployeeLanguage In Employee.EmployeeLanguages.ToList()
                    .Languages.Add(EmployeeLanguage.Language)
                Next

                .OtherNationalities = New List(Of Country)
                For Each EmployeeNationality In Employee.EmployeeNationalities.ToList()
                    .OtherNationalities.Add(EmployeeNationality.Nationality)
                Next
            End With

            Return View
        End Function

        ''' <summary>
        ''' Order matters: check the employee, copy scalars, add new links, remove dropped links,
        ''' validate, then persist once. The view's Languages and OtherNationalities must not be
        ''' Nothing, because both are enumerated.
        ''' </summary>
        Public Sub UpdateEmployeePersonalInformation(ByVal PersonalInformationView As PersonalInforamtion) Implements IHR.UpdateEmployeePersonalInformation
            EmployeeProfileCommonValidation(PersonalInformationView.ClusterCode, PersonalInformationView.PropertyCode, PersonalInformationView.EmployeeNumber)

            ' This is the entity that gets edited and later passed to EmployeePrst.Update; every
            ' change below goes onto it.
            Dim EmployeeDB = GetEmployee(PersonalInformationView.ClusterCode, PersonalInformationView.PropertyCode, PersonalInformationView.EmployeeNumber)
            With EmployeeDB
                ' A straight overwrite: a Nothing in the view clears the stored value rather than
                ' keeping it.
                .City = PersonalInformationView.City
                .Address = PersonalInformationView.HomeAddress
                .HomePhone = PersonalInformationView.HomePhone
                .MobileNumber = PersonalInformationView.MobileNumber
                .Email = PersonalInformationView.Email
                .BusinessEmail = PersonalInformationView.BusinessEmail
                .POBox = PersonalInformationView.POBox
                .PostalCode = PersonalInformationView.PostalCode
                .EmergencyContact = PersonalInformationView.EmergencyContact
                .NationalityCode = PersonalInformationView.NationalityCode
                .NationalNumber = PersonalInformationView.NationalNumber
                .HealthStateCode = PersonalInformationView.HealthStateCode
                .BloodTypeCode = PersonalInformationView.BloodTypeCode
                .MINumber = PersonalInformationView.MinistryOfLaborNumber
                .SSNumber = PersonalInformationView.SocialSecurityNumber
                .IncomeTaxNumber = PersonalInformationView.IncomeTaxNumber
            End With

            'Update Languages
            For Each L In PersonalInformationView.Languages
                ' A link is added only for a code not already present. Added links join the same
                ' collection, so a code listed twice in the view is added once.
                If Not EmployeeDB.EmployeeLanguages.Any(Function(x) x.LanguageCode = L.LanguageCode) Then
                    Dim EmployeeLanguage As New EmployeeLanguage With {.ClusterCode = EmployeeDB.ClusterCode, _
                                                                       .PropertyCode = EmployeeDB.PropertyCode, _
                                                                       .EmployeeNumber = EmployeeDB.EmployeeNumber, _
                                                                       .LanguageCode = L.LanguageCode}
                    EmployeeDB.EmployeeLanguages.Add(EmployeeLanguage)
                End If
            Next

            'Update Nationalities
            For Each L In PersonalInformationView.OtherNationalities
                ' Nationalities are matched on the view's Country.CountryCode against the link's
                ' NationalityCode; the NationalityCode field copied above is separate from these
                ' links.
                If Not EmployeeDB.EmployeeNationalities.Any(Function(x) x.NationalityCode = L.CountryCode) Then
                    Dim EmployeeNationality As New EmployeeNationality With _
                        {.ClusterCode = EmployeeDB.ClusterCode, _
                        .PropertyCode = EmployeeDB.PropertyCode, _
                        .EmployeeNumber = EmployeeDB.EmployeeNumber, _
                        .NationalityCode = L.CountryCode}
                    EmployeeDB.EmployeeNationalities.Add(EmployeeNationality)
                End If
            Next

            ' Removals are decided against a separate copy of the employee loaded through another
            ' instance, so the collections being changed on EmployeeDB are not the ones being
            ' enumerated. Removing from a collection while looping over it would throw. Entries
            ' added just above are absent from this copy, so they are never removal candidates. Each
            ' candidate is removed as EmployeeDB's own link with the same code, since the copy's
            ' entities belong to the other instance.
            Dim o = GetInstant()
            Dim EmployeeBeforEditInMemory = o.GetEmployee(PersonalInformationView.ClusterCode, PersonalInformationView.PropertyCode, PersonalInformationView.EmployeeNumber)

            ' Example: stored languages {EN, FR}, view {EN, AR}. The add loop inserts AR, and the
            ' copy still holds {EN, FR}. FR is missing from the view, so EmployeeDB's FR link is
            ' removed, leaving {EN, AR}.
            For Each L In EmployeeBeforEditInMemory.EmployeeLanguages
                If Not PersonalInformationView.Languages.Any(Function(x) x.LanguageCode = L.LanguageCode) Then
                    ' First picks EmployeeDB's own link with the matching code; the copy's entity
                    ' is used only for its code.
                    EmployeeDB.EmployeeLanguages.Remove(EmployeeDB.EmployeeLanguages.First(Function(x) x.LanguageCode = L.LanguageCode))
                End If
            Next
            For Each N In EmployeeBeforEditInMemory.EmployeeNationalities
                If Not PersonalInformationView.OtherNationalities.Any(Function(y) y.CountryCode = N.NationalityCode) Then
                    ' Same removal rule for nationalities, matching the copy's NationalityCode
                    ' against the view's CountryCode.
                    EmployeeDB.EmployeeNationalities.Remove(EmployeeDB.EmployeeNationalities.First(Function(x) x.NationalityCode = N.NationalityCode))
                End If
            Next

            ' Runs on the fully edited entity, after links are final and before anything is
            ' persisted.
            ValidateUpdateEmployeePersonalInfo(EmployeeDB)

            Dim p As New EmployeePrst(DataContext)
            ' A single Update call carries the scalar changes and the link additions and removals
            ' together.
            p.Update(EmployeeDB, True)

        End Sub

        ''' <summary>
        ''' Receives the edited employee just before saving; its body is empty, so it rejects
        ''' nothing.
        ''' </summary>
        Private Sub ValidateUpdateEmployeePersonalInfo(ByVal Employee As Employee)

        End Sub

#End Region


    End Class
End Namespace
