' Applies workflow-requested changes to an employee's personal data: single-field updates, name
' and birth data, and inserts of documents, dependants, degrees, languages and previous jobs. Most
' single-field updaters assign the new values to the passed Employee, run a matching Validate
' routine, then call UpdateEmployeePersonalInfo, which saves through EmployeePrst over the shared
' DataContext. The name and birth-data updaters first refuse the change when HR is blocked for the
' property or the employee is blocked in the current payroll month. Collection updaters either
' insert one record per item, or append to the Employee's own collection and save the whole
' Employee once. Commit is handed unchanged to each persistence call.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.SystemViews.Rights
Imports Raldano.Daltedex.Entities.Extensions.SystemViews
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence
Imports Raldano.Core
Imports Raldano.Core.Framework.Services

Namespace Daltedex.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

#Region "Validations"

    ''' <summary>
    ''' Birth date must be set and fall strictly before the employee's start date; equal dates are
    ''' rejected too.
    ''' </summary>
    Private Sub ValidateUpdateEmployeeBirthInformation(ByVal Employee As Employee)

        ' For a Date, comparing with Nothing compares with the type's default value, so an
        ' unassigned birth date is caught here.
        If Employee.BirthDate = Nothing Then

            Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, Date)(Function(T) T.BirthDate))

        End If
        ' Worked case: BirthDate and StartDate both on the same day satisfy >= and throw, so the
        ' birth date must be at least one day earlier.
        If Employee.BirthDate >= Employee.StartDate Then

            Throw New EmployeeBirthDateGreaterThanOrEqualEmployeeStartDateException()

        End If

    End Sub

    Private Sub ValidateUpdateEmployeeAddress(ByVal Employee As Employee)

    End Sub

    Private Sub ValidateUpdateEmployeeNumber(ByVal Employee As Employee)

    End Sub

    Private Sub ValidateUpdateEmployeeEmail(ByVal Employee As Employee)

    End Sub

    Private Sub ValidateUpdateEmployeeNationalNumber(ByVal Employee As Employee)

    End Sub

    Private Sub ValidateUpdateEmployeePhoto(ByVal Employee As Employee)

    End Sub


    ''' <summary>
    ''' Rejects a language code the employee already has; it checks only the in-memory
    ''' EmployeeLanguages collection.
    ''' </summary>
    Private Sub ValidateInsertEMployeeLanguage(ByVal Employee As Employee, ByVal LanguageCode As String)

        ' Equality is plain string comparison, so codes that differ only in case count as
        ' different keys.
        If Employee.EmployeeLanguages.Any(Function(T) T.LanguageCode = LanguageCode) Then

            Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeLanguage, String)(Function(T) T.LanguageCode))

        End If

    End Sub

    ''' <summary>
    ''' Two previous jobs of the same employee may not share a start date, and a job may not end
    ''' before it starts.
    ''' </summary>
    Private Sub ValidateInsertEmployeePreviousJob(ByVal Employee As Employee, ByVal EmployeePreviousJob As EmployeePrevJob)

        If Employee.EmployeePrevJobs.Any(Function(T) T.StartDate = EmployeePreviousJob.StartDate) Then

            Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeePrevJob, Date)(Function(T) T.StartDate))

        End If

        ' Equal start and end dates pass; only a start strictly after the end throws.
        If EmployeePreviousJob.StartDate > EmployeePreviousJob.EndDate Then

            Throw New EndDateLessThanStartDateException()

        End If

    End Sub


#End Region

    ''' <summary>
    ''' Assigns first and validates after, so if validation throws, the in-memory Employee already
    ''' carries the new code but nothing is saved.
    ''' </summary>
    Private Sub UpdateEmployeeMaritalState(ByVal Employee As Employee, ByVal MaritalStateCode As String, ByVal UserID As Integer, ByVal Commit As Boolean)

        Employee.MaritalStateCode = MaritalStateCode

        ValidateUpdateEmployeeMaritalState(Employee, UserID)

        UpdateEmployeePersonalInfo(Employee, Commit)


    End Sub

    ''' <summary>
    ''' Replaces all four name parts and their alternates in one call; values are copied as given,
    ''' so Nothing clears a part.
    ''' </summary>
    Private Sub UpdateEmployeeName(ByVal Employee As Employee, ByVal EmployeeName1 As String, ByVal EmployeeName2 As String, ByVal EmployeeName3 As String,
                                   ByVal EmployeeName4 As String, ByVal EmployeeNameAlternate1 As String,
                                   ByVal EmployeeNameAlternate2 As String, ByVal EmployeeNameAlternate3 As String, ByVal EmployeeNameAlternate4 As String,
                                   ByVal UserID As Integer, ByVal Commit As Boolean)


        'Validate HR Blocked
        Dim UserFlags As UserFlags = GetST.GetUserFlags(Employee.ClusterCode, Employee.PropertyCode, UserID)
        ' Property and payroll month are read per call for the employee's own cluster and property
        ' codes, because both block checks depend on them.
        Dim [Property] = GetST().GetProperty(Employee.ClusterCode, Employee.PropertyCode)
        Dim PayrollMonth As PayrollMonth = GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)


        ' A user whose flags allow blocking human resources may still edit while the property is
        ' HR-blocked; everyone else is refused.
        If [Property].HRBlocked = True And UserFlags.CanBlockHumanResources = False Then

            Throw New HumanResourcesIsBlockedException()

        End If

        ' The employee block is checked for the current payroll month only, taken from
        ' GetCurrentPayrollMonth above.
        If IsEmployeeBlocked(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonth.PayMonth) = True Then

            Throw New EmployeeIsBlockedException()

        End If

        ' Assignment starts only after both block checks pass, so a blocked call leaves the
        ' Employee untouched.
        Employee.EmployeeName1 = EmployeeName1
        Employee.EmployeeName2 = EmployeeName2
        Employee.EmployeeName3 = EmployeeName3

        Employee.EmployeeName4 = EmployeeName4

        Employee.EmployeeName1Alternate = EmployeeNameAlternate1
        Employee.EmployeeName2Alternate = EmployeeNameAlternate2
        Employee.EmployeeName3Alternate = EmployeeNameAlternate3
        Employee.EmployeeName4Alternate = EmployeeNameAlternate4

        ' Runs after the fields are set; a failure here leaves the changed names in memory without
        ' saving them.
        ValidateUpdateEmployeeName(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)


    End Sub

    ''' <summary>
    ''' Same assign, validate, save order as the other single-field updaters.
    ''' </summary>
    Private Sub UpdateEmployeeNationality(ByRef Employee As Employee, ByVal NationalityCode As String, ByVal Commit As Boolean)


        Employee.NationalityCode = NationalityCode

        ValidateUpdateEmployeeNationality(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)

    End Sub

    Private Sub UpdateEmployeeReligion(ByVal Employee As Employee, ByVal ReligionCode As String, ByVal UserID As Integer, ByVal Commit As Boolean)


        Employee.ReligionCode = ReligionCode

        ValidateUpdateEmployeeReligion(Employee, UserID)

        UpdateEmployeePersonalInfo(Employee, Commit)
    End Sub

    Private Sub UpdateEmployeeBlood(ByRef Employee As Employee, ByVal BloodTypeCode As String, ByVal Commit As Boolean)

        Employee.BloodTypeCode = BloodTypeCode

        ValidateUpdateEmployeeBlood(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)

    End Sub

    ''' <summary>
    ''' Guards with the same HR-blocked and employee-blocked checks as UpdateEmployeeName before
    ''' touching any birth field.
    ''' </summary>
    Private Sub UpdateEmployeeBirthData(ByRef Employee As Employee, ByVal BirthDate As Date, ByVal BirthPlace As String, ByVal UserID As Integer, ByVal Commit As Boolean)


        'Validate HR Blocked
        Dim UserFlags As UserFlags = GetST.GetUserFlags(Employee.ClusterCode, Employee.PropertyCode, UserID)
        Dim [Property] = GetST().GetProperty(Employee.ClusterCode, Employee.PropertyCode)
        Dim PayrollMonth As PayrollMonth = GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)


        If [Property].HRBlocked = True And UserFlags.CanBlockHumanResources = False Then

            Throw New HumanResourcesIsBlockedException()

        End If

        ' Payroll month is the one fetched above for the employee's cluster and property.
        If IsEmployeeBlocked(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonth.PayMonth) = True Then

            Throw New EmployeeIsBlockedException()

        End If

        ' BirthDate is always overwritten, unlike BirthPlace below.
        Employee.BirthDate = BirthDate

        ' A Nothing birth place keeps the stored value, so callers can change only the date.
        If BirthPlace IsNot Nothing Then

            Employee.BirthPlace = BirthPlace

        End If

        ' Validation compares against the Employee's current StartDate, so the new date must
        ' precede it.
        ValidateUpdateEmployeeBirthInformation(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)

    End Sub

    ''' <summary>
    ''' Each address field, including the alternate address and home phone, is overwritten with the
    ''' given value, Nothing included.
    ''' </summary>
    Private Sub UpdateEmployeeAddress(ByRef Employee As Employee, ByVal Address As String, ByVal AddressAlternate As String,
                                      ByVal POBox As String, ByVal PostalCode As String, ByVal HomePhone As String, ByVal Commit As Boolean)

        Employee.Address = Address

        Employee.AddressAlternate = AddressAlternate

        Employee.POBox = POBox

        Employee.PostalCode = PostalCode

        Employee.HomePhone = HomePhone

        ValidateUpdateEmployeeAddress(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)

    End Sub

    ''' <summary>
    ''' Mobile number, email, national number and photo updaters all follow the assign, validate,
    ''' save pattern with Commit passed on as given.
    ''' </summary>
    Private Sub UpdateEmployeeMobileNumber(ByRef Employee As Employee, ByVal MobileNumber As String, ByVal Commit As String)

        Employee.MobileNumber = MobileNumber

        ValidateUpdateEmployeeNumber(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)
    End Sub

    Private Sub UpdateEmployeeEmail(ByRef Employee As Employee, ByVal Email As String, ByVal Commit As String)

        Employee.Email = Email

        ValidateUpdateEmployeeEmail(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)
    End Sub

    Private Sub UpdateEmployeeNationalNumber(ByRef Employee As Employee, ByVal NationalNumber As String, ByVal Commit As String)

        Employee.NationalNumber = NationalNumber

        ValidateUpdateEmployeeNationalNumber(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)
    End Sub

    Private Sub UpdateEmployeePhoto(ByRef Employee As Employee, ByVal Photo As Byte(), ByVal Commit As String)

        Employee.EmployeePhoto = Photo

        ValidateUpdateEmployeePhoto(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)
    End Sub

    ''' <summary>
    ''' Despite the update wording, this builds a new EmployeeOfficialDocument from the requested
    ''' values and inserts it; cluster and property come from the parameters, the employee number
    ''' from the Employee.
    ''' </summary>
    Private Sub UpdateEmployeeOfficialDocument(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                               ByRef Employee As Employee, ByVal NewOfficialDocument As OfficialDocuments, ByVal Commit As Boolean)

        Dim EmployeeOfficialDocument As New EmployeeOfficialDocument()

        EmployeeOfficialDocument.ClusterCode = ClusterCode
        EmployeeOfficialDocument.PropertyCode = PropertyCode
        EmployeeOfficialDocument.EmployeeNumber = Employee.EmployeeNumber
        EmployeeOfficialDocument.DocumentTypeCode = NewOfficialDocument.DocumentTypeCode
        EmployeeOfficialDocument.DocumentNumber = NewOfficialDocument.DocumentNumber
        EmployeeOfficialDocument.IssueDate = NewOfficialDocument.IssueDate
        EmployeeOfficialDocument.IssuePlace = NewOfficialDocument.IssuePlace
        EmployeeOfficialDocument.ExpiryDate = NewOfficialDocument.ExpiryDate

        InsertEmployeeOfficialDocument(EmployeeOfficialDocument, Commit)

    End Sub

    ''' <summary>
    ''' Builds a new dependant document record keyed by cluster, property, employee number and
    ''' dependant number, then inserts it.
    ''' </summary>
    Private Sub UpdateEmployeeDependantOfficialDocumant(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                                        ByVal EmployeeNumber As String, ByVal DependantOfficialDocument As DependantOfficialDocuments, ByVal Commit As Boolean)


        Dim EmployeeDependantDocument As New EmployeeDependantOfficialDocument

        EmployeeDependantDocument.ClusterCode = ClusterCode
        EmployeeDependantDocument.PropertyCode = PropertyCode
        EmployeeDependantDocument.EmployeeNumber = EmployeeNumber

        EmployeeDependantDocument.DependantNumber = DependantOfficialDocument.DependantNumber
        EmployeeDependantDocument.DocumentTypeCode = DependantOfficialDocument.DocumentTypeCode
        EmployeeDependantDocument.DocumentTypeCode = DependantOfficialDocument.DocumentTypeCode
        EmployeeDependantDocument.DocumentNumber = DependantOfficialDocument.DocumentNumber
        EmployeeDependantDocument.IssueDate = DependantOfficialDocument.IssueDate
        EmployeeDependantDocument.IssuePlace = DependantOfficialDocument.IssuePlace
        EmployeeDependantDocument.ExpiryDate = DependantOfficialDocument.ExpiryDate

        InsertEmployeeDependantOfficialDocument(EmployeeDependantDocument, Commit)

    End Sub


    ''' <summary>
    ''' Inserts one new EmployeeDependant per requested dependant, each through its own
    ''' InsertEmployeeDependant call with the same Commit flag.
    ''' </summary>
    Private Sub UpdateEmployeeDependants(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByRef Employee As Employee, ByVal Dependants As List(Of WFRequests.EmployeeDependants), ByVal UserID As Integer, ByVal Commit As Boolean)


        For Each EmployeeDependant In Dependants

            Dim NewDependant As New EmployeeDependant
            With NewDependant


                .ClusterCode = ClusterCode
                .PropertyCode = PropertyCode
                .EmployeeNumber = EmployeeNumber

                .DependantTypeCode = EmployeeDependant.DependantTypeCode

                .DependantName = EmployeeDependant.DependantName

                .DependantNameAlternate = EmployeeDependant.DependantNameAlternate

                .BirthPlace = EmployeeDependant.BirthPlace

                ' The request's birth date is converted to a nullable Date for the dependant
                ' entity.
                .BirthDate = CType(EmployeeDependant.BirthDate, Date?)

                'school type
                If (EmployeeDependant.SchoolTypeCode <> "") Then
                    .SchoolTypeCode = EmployeeDependant.SchoolTypeCode
                Else
                    ' VB string comparison treats Nothing as equal to "", so both an empty and a
                    ' missing school type end up stored as Nothing.
                    .SchoolTypeCode = Nothing
                End If

                ' National number uses the same rule: blank or missing input is stored as Nothing
                ' rather than an empty string.
                If (EmployeeDependant.NationalNumber <> "") Then
                    .NationalNumber = EmployeeDependant.NationalNumber
                Else
                    .NationalNumber = Nothing
                End If

                .InformDate = EmployeeDependant.InformDate

                ' A fresh dependant number is requested inside the loop, once for each dependant,
                ' right before its insert.
                .DependantNumber = GetNewEmployeeDependantNumber(ClusterCode, PropertyCode, EmployeeNumber)

                InsertEmployeeDependant(NewDependant, UserID, Commit)

            End With

        Next

    End Sub

    ''' <summary>
    ''' Inserts each requested degree as a separate record with the given cluster, property and
    ''' employee number.
    ''' </summary>
    Private Sub UpdateEmployeeDegrees(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByRef Employee As Employee, ByVal Degrees As List(Of WFRequests.EmployeeDegrees), ByVal Commit As Boolean)

        For Each EmployeeDegree In Degrees

            Dim NewDegree As New EmployeeDegree

            With NewDegree

                .ClusterCode = ClusterCode
                .PropertyCode = PropertyCode
                .EmployeeNumber = EmployeeNumber
                .DegreeCode = EmployeeDegree.DegreeCode
                .DegreeYear = EmployeeDegree.DegreeYear
                .CountryCode = EmployeeDegree.CountryCode
                .Specialty = EmployeeDegree.Specialty
                .Institute = EmployeeDegree.Institute

            End With

            ' The insert sits outside the With block but inside the loop, so each degree is
            ' inserted as soon as it is built.
            InsertEmployeeDegree(NewDegree, Commit)

        Next
    End Sub


    ''' <summary>
    ''' Appends requested languages to the Employee's own collection and saves the Employee once at
    ''' the end.
    ''' </summary>
    Private Sub UpdateEmployeeLanguages(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByRef Employee As Employee, ByVal Languages As List(Of WFRequests.EmployeeLanguages), ByVal Commit As Boolean)

        For Each Language In Languages

            Dim NewEmployeeLanguage As New EmployeeLanguage
            NewEmployeeLanguage.ClusterCode = ClusterCode
            NewEmployeeLanguage.PropertyCode = PropertyCode
            NewEmployeeLanguage.EmployeeNumber = EmployeeNumber
            NewEmployeeLanguage.LanguageCode = Language.LanguageCode
            ' Validation runs before the Add, and because each accepted language is added to the
            ' collection, a code repeated within the same request list also fails as a duplicate.
            ValidateInsertEMployeeLanguage(Employee, Language.LanguageCode)
            ' If a later language throws, the earlier ones stay added in memory but
            ' UpdateEmployeePersonalInfo is not reached.
            Employee.EmployeeLanguages.Add(NewEmployeeLanguage)

        Next
        ' One save covers every language added in the loop.
        UpdateEmployeePersonalInfo(Employee, Commit)
    End Sub

    ''' <summary>
    ''' Appends each requested previous job to the Employee's collection after validation, then
    ''' saves the Employee once.
    ''' </summary>
    Private Sub UpdateEmployeePrevJobs(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByRef Employee As Employee, ByVal PrevJobs As List(Of EmployeePrevJobs), ByVal RequestID As Integer, ByVal Commit As Boolean)

        For Each EmpPrevJob In PrevJobs

            Dim Attachment As WFRequestAttachment

            Dim NewEmployeePrevJob As New EmployeePrevJob
            NewEmployeePrevJob.ClusterCode = ClusterCode
            NewEmployeePrevJob.PropertyCode = PropertyCode
            NewEmployeePrevJob.EmployeeNumber = EmployeeNumber
            NewEmployeePrevJob.Occupation = EmpPrevJob.Occupation
            NewEmployeePrevJob.Employer = EmpPrevJob.Employer
            NewEmployeePrevJob.StartDate = CType(EmpPrevJob.StartDate, Date?)
            NewEmployeePrevJob.EndDate = CType(EmpPrevJob.EndDate, Date?)
            NewEmployeePrevJob.TerminationReason = EmpPrevJob.TerminationReason

            ' The lookup uses only the request ID, so every job in the loop gets the same
            ' request's first attachment, or none.
            Attachment = Me.GetRequestAttachment(ClusterCode, PropertyCode, RequestID)

            If (Attachment Is Nothing = False) Then
                NewEmployeePrevJob.PrevJobDocument = Attachment.Attachment
                NewEmployeePrevJob.PrevJobDocumentType = Attachment.AttachmentType
            End If

            'Validate Emp Prev Job
            ValidateInsertEmployeePreviousJob(Employee, NewEmployeePrevJob)

            'Insert EmpPrevJob
            Employee.EmployeePrevJobs.Add(NewEmployeePrevJob)

        Next
        ' Single save after the loop; a validation failure midway skips it.
        UpdateEmployeePersonalInfo(Employee, Commit)
    End Sub

    ''' <summary>
    ''' Returns the first attachment matching cluster, property and request ID, or Nothing when none
    ''' exists.
    ''' </summary>
    Private Function GetRequestAttachment(ByVal ClusterCode As String, ByVal PropertyCode As String,
                                          ByVal RequestID As Integer) As WFRequestAttachment

        Dim WFRequestAttachmentPrst = New Persistence.DBContext.WFRequestAttachmentPrst(DataContext)
        ' FirstOrDefault gives Nothing for an empty result, which callers test before copying
        ' attachment data.
        Return WFRequestAttachmentPrst.GetAll().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.RequestID = RequestID).FirstOrDefault

    End Function

    ''' <summary>
    ''' The save point shared by the single-field and collection updaters in this file; a new
    ''' EmployeePrst is created per call over the shared DataContext.
    ''' </summary>
    Private Sub UpdateEmployeePersonalInfo(ByVal Employee As Employee, ByVal Commit As Boolean)

        Dim EmployeePrst = New Persistence.DBContext.EmployeePrst(DataContext)
        ' Commit is passed straight through, letting callers batch several changes before one
        ' commit.
        EmployeePrst.Update(Employee, Commit)

    End Sub

    ''' <summary>
    ''' Records a vacation prepayment that starts uncalculated and derives the expected return date
    ''' from the vacation end.
    ''' </summary>
    Private Sub InsertEmployeePrepayment(ByVal ClusterCode As String, ByVal PropertyCode As String,
                                         ByVal EmployeeNumber As String,
                                         ByVal StartDate As Date, ByVal EndDate As Date, ByVal Commit As Boolean)


        Dim EmployeePrepayment As New EmployeePrepayment
        ' The ID is taken before building the record; see GetNextEmployeePrepaymentID for how it
        ' is chosen.
        Dim PrepaymentID As Integer = Me.GetNextEmployeePrepaymentID

        Dim CurrentDate As Date

        With EmployeePrepayment

            .ClusterCode = ClusterCode
            .PropertyCode = PropertyCode
            .EmployeeNumber = EmployeeNumber
            .PrepaymentID = PrepaymentID
            .Calculated = False
            .VacationStartDate = StartDate
            .VacationEndDate = EndDate

            ' Return is assumed the day after the vacation ends, then pushed forward past
            ' non-working days.
            CurrentDate = EndDate.AddDays(1)

            ' Skips each day that is either a scheduled off day for the employee or a public
            ' holiday. Example: vacation ends Thursday, Friday is an off day and Saturday a
            ' holiday, so the return date becomes Sunday.
            Do While Me.GetTK.EmployeeHasScheduledOffDay(ClusterCode, PropertyCode, EmployeeNumber, CurrentDate) Or _
                     Me.GetTK.PublicHolidayExists(ClusterCode, PropertyCode, CurrentDate)

                CurrentDate = CurrentDate.AddDays(1)

            Loop

            ' CurrentDate is the first day that is neither an off day nor a public holiday.
            .ExpectedReturnDate = CurrentDate

        End With

        'Insert pre-payment detail
        Dim EmployeePrepaymentPrst = New Persistence.DBContext.EmployeePrepaymentPrst(DataContext)
        EmployeePrepaymentPrst.Insert(EmployeePrepayment, Commit)

    End Sub

    ''' <summary>
    ''' Gives the next prepayment ID as one more than the largest existing ID across all prepayment
    ''' records, whatever their cluster or property.
    ''' </summary>
    Public Function GetNextEmployeePrepaymentID() As Integer

        Dim Max As Integer = 1
        Dim PK_ID As List(Of Integer)

        Dim EmployeePrepaymentPrst = New Persistence.DBContext.EmployeePrepaymentPrst(DataContext)
        ' Reads every stored prepayment ID into memory to find the maximum.
        PK_ID = EmployeePrepaymentPrst.GetAll.Select(Function(i) i.PrepaymentID).ToList()

        If PK_ID IsNot Nothing Then

            ' No prepayments yet gives ID 1, since Max on an empty list would throw.
            If PK_ID.Count = 0 Then
                Return 1
            Else
                ' Example: stored IDs 3 and 7 give 8; gaps below the maximum are never reused.
                Max = PK_ID.Max + 1
            End If


        Else
            Max = 1
        End If

        Return Max

    End Function

End Class
End Namespace
