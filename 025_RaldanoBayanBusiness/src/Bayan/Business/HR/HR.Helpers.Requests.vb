' Applies the values of an approved workflow request to an employee, either by changing fields on
' the passed Employee or by building new child rows from the request's lists. Most
' personal-information helpers follow one order: assign the new values, run
' ValidateUpdateEmployeePersonalInfo on the changed entity, then save the whole employee through
' UpdateEmployeePersonalInfo with the caller's Commit flag. The name and birth-data changes first
' check two blocks: the property's HR block, unless the user holds the CanBlockHumanResources
' right, and the employee's block for the current payroll month. The language and previous-job
' helpers add to the employee's collections and save once after the loop, while dependants and
' degrees are inserted one at a time. The status-change helpers only add rows to the passed
' EmployeeMovement and save nothing.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.WFRequests
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR

    ''' <summary>
    ''' Private helpers of HR that 014's HR files call to post workflow requests (personal
    ''' information changes, status changes); taken from the Daltedex line's HR, which holds the same
    ''' operations, in this line's types.
    ''' </summary>
    Partial Public Class HR

    ''' <summary>
    ''' Both block checks run before any name field is assigned, so a blocked request throws while
    ''' the Employee still holds its old names.
    ''' </summary>
    Private Sub UpdateEmployeeName(ByVal Employee As Employee, ByVal EmployeeName1 As String, ByVal EmployeeName2 As String, ByVal EmployeeName3 As String,
                                   ByVal EmployeeName4 As String, ByVal EmployeeNameAlternate1 As String,
                                   ByVal EmployeeNameAlternate2 As String, ByVal EmployeeNameAlternate3 As String, ByVal EmployeeNameAlternate4 As String,
                                   ByVal UserID As Integer, ByVal Commit As Boolean)


        'Validate HR Blocked
        Dim UserFlags As SystemViews.Rights.UserFlags = GetST.GetUserFlags(Employee.ClusterCode, Employee.PropertyCode, UserID)
        ' The property and the current payroll month are loaded only for the checks below;
        ' IsEmployeeBlocked is asked about the payroll month's PayMonth.
        Dim [Property] = GetST().GetProperty(Employee.ClusterCode, Employee.PropertyCode)
        Dim PayrollMonth As PayrollMonth = GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)


        ' The user's right overrides the property block: HRBlocked True with
        ' CanBlockHumanResources True passes, and HRBlocked True with the right False throws.
        If [Property].HRBlocked = True And UserFlags.CanBlockHumanResources = False Then

            Throw New HumanResourcesIsBlockedException()

        End If

        ' The employee block is checked only after the property check passes, and each raises its
        ' own exception type, so callers can tell the two cases apart.
        If IsEmployeeBlocked(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonth.PayMonth) = True Then

            Throw New EmployeeIsBlockedException()

        End If

        ' All four name parts and all four alternates are overwritten, so a Nothing argument
        ' clears that part instead of keeping the old value.
        Employee.EmployeeName1 = EmployeeName1
        Employee.EmployeeName2 = EmployeeName2
        Employee.EmployeeName3 = EmployeeName3

        Employee.EmployeeName4 = EmployeeName4

        Employee.EmployeeName1Alternate = EmployeeNameAlternate1
        Employee.EmployeeName2Alternate = EmployeeNameAlternate2
        Employee.EmployeeName3Alternate = EmployeeNameAlternate3
        Employee.EmployeeName4Alternate = EmployeeNameAlternate4

        ' Validation runs after the assignments so it sees the new values; if it throws, the
        ' in-memory Employee already carries them, but nothing has been saved here.
        ValidateUpdateEmployeePersonalInfo(Employee)

        ' Saves the whole employee, not only the name fields, with the caller's Commit flag.
        UpdateEmployeePersonalInfo(Employee, Commit)


    End Sub

    ''' <summary>
    ''' Unlike the name and birth-data changes, this path runs no HR or employee block check before
    ''' assigning.
    ''' </summary>
    Private Sub UpdateEmployeeMaritalState(ByVal Employee As Employee, ByVal MaritalStateCode As String, ByVal UserID As Integer, ByVal Commit As Boolean)

        Employee.MaritalStateCode = MaritalStateCode

        ValidateUpdateEmployeePersonalInfo(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)


    End Sub

    Private Sub UpdateEmployeeNationality(ByRef Employee As Employee, ByVal NationalityCode As String, ByVal Commit As Boolean)


        Employee.NationalityCode = NationalityCode

        ValidateUpdateEmployeePersonalInfo(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)

    End Sub

    Private Sub UpdateEmployeeReligion(ByVal Employee As Employee, ByVal ReligionCode As String, ByVal UserID As Integer, ByVal Commit As Boolean)


        Employee.ReligionCode = ReligionCode

        ValidateUpdateEmployeePersonalInfo(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)
    End Sub

    Private Sub UpdateEmployeeBlood(ByRef Employee As Employee, ByVal BloodTypeCode As String, ByVal Commit As Boolean)

        Employee.BloodTypeCode = BloodTypeCode

        ValidateUpdateEmployeePersonalInfo(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)

    End Sub

    ''' <summary>
    ''' Runs the same two block checks as the name change, before anything is assigned.
    ''' </summary>
    Private Sub UpdateEmployeeBirthData(ByRef Employee As Employee, ByVal BirthDate As Date, ByVal BirthPlace As String, ByVal UserID As Integer, ByVal Commit As Boolean)


        'Validate HR Blocked
        Dim UserFlags As SystemViews.Rights.UserFlags = GetST.GetUserFlags(Employee.ClusterCode, Employee.PropertyCode, UserID)
        Dim [Property] = GetST().GetProperty(Employee.ClusterCode, Employee.PropertyCode)
        Dim PayrollMonth As PayrollMonth = GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)


        If [Property].HRBlocked = True And UserFlags.CanBlockHumanResources = False Then

            Throw New HumanResourcesIsBlockedException()

        End If

        If IsEmployeeBlocked(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonth.PayMonth) = True Then

            Throw New EmployeeIsBlockedException()

        End If

        Employee.BirthDate = BirthDate

        ' BirthDate is always replaced, but a Nothing BirthPlace keeps the stored place, so a
        ' request can change the date alone.
        If BirthPlace IsNot Nothing Then

            Employee.BirthPlace = BirthPlace

        End If

        ValidateUpdateEmployeePersonalInfo(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)

    End Sub

    ''' <summary>
    ''' All five contact fields are overwritten together, so an empty or Nothing value in the
    ''' request clears the stored one.
    ''' </summary>
    Private Sub UpdateEmployeeAddress(ByRef Employee As Employee, ByVal Address As String, ByVal AddressAlternate As String,
                                      ByVal POBox As String, ByVal PostalCode As String, ByVal HomePhone As String, ByVal Commit As Boolean)

        Employee.Address = Address

        Employee.AddressAlternate = AddressAlternate

        Employee.POBox = POBox

        Employee.PostalCode = PostalCode

        Employee.HomePhone = HomePhone

        ValidateUpdateEmployeePersonalInfo(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)

    End Sub

    Private Sub UpdateEmployeeMobileNumber(ByRef Employee As Employee, ByVal MobileNumber As String, ByVal Commit As String)

        ' As with the other single-field changes, the new value is assigned, then validated, then
        ' saved, with no block check.
        Employee.MobileNumber = MobileNumber

        ValidateUpdateEmployeePersonalInfo(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)
    End Sub

    Private Sub UpdateEmployeeEmail(ByRef Employee As Employee, ByVal Email As String, ByVal Commit As String)

        Employee.Email = Email

        ValidateUpdateEmployeePersonalInfo(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)
    End Sub

    Private Sub UpdateEmployeeNationalNumber(ByRef Employee As Employee, ByVal NationalNumber As String, ByVal Commit As String)

        Employee.NationalNumber = NationalNumber

        ValidateUpdateEmployeePersonalInfo(Employee)

        UpdateEmployeePersonalInfo(Employee, Commit)
    End Sub

    ''' <summary>
    ''' Despite its name, this never looks up an existing document; it always builds a new dependant
    ''' document from the request and sends it down the insert path.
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

        InsertEmployeeDependantOfficialDocument(EmployeeDependantDocument)

    End Sub

    ''' <summary>
    ''' Each dependant in the request becomes a new EmployeeDependant row; no existing dependant is
    ''' changed or matched.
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

                ' The request's birth date is converted to the entity's nullable Date.
                .BirthDate = CType(EmployeeDependant.BirthDate, Date?)

                'school type
                If (EmployeeDependant.SchoolTypeCode <> "") Then
                    .SchoolTypeCode = EmployeeDependant.SchoolTypeCode
                Else
                    .SchoolTypeCode = Nothing
                End If

                ' VB treats a Nothing string as equal to "", so both an empty and a missing
                ' national number are stored as Nothing; the school type above is handled the same
                ' way.
                If (EmployeeDependant.NationalNumber <> "") Then
                    .NationalNumber = EmployeeDependant.NationalNumber
                Else
                    .NationalNumber = Nothing
                End If

                .InformDate = EmployeeDependant.InformDate

                ' The number is fetched inside the loop, just before this dependant's insert, so
                ' each lookup runs after the previous dependant of the request was inserted.
                .DependantNumber = GetNewEmployeeDependantNumber(ClusterCode, PropertyCode, EmployeeNumber)

                ' Each dependant is inserted on its own call with the caller's UserID and Commit
                ' flag, instead of being saved with the employee at the end.
                InsertEmployeeDependant(NewDependant, UserID, Commit)

            End With

        Next

    End Sub

    ''' <summary>
    ''' Each requested degree is copied field by field into a new EmployeeDegree and inserted
    ''' separately; this path runs no block check.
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

            InsertEmployeeDegree(NewDegree, Commit)

        Next
    End Sub

    ''' <summary>
    ''' Languages are added to the employee's collection and saved together once the whole list has
    ''' been added.
    ''' </summary>
    Private Sub UpdateEmployeeLanguages(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByRef Employee As Employee, ByVal Languages As List(Of WFRequests.EmployeeLanguages), ByVal Commit As Boolean)

        For Each Language In Languages

            Dim NewEmployeeLanguage As New EmployeeLanguage
            NewEmployeeLanguage.ClusterCode = ClusterCode
            NewEmployeeLanguage.PropertyCode = PropertyCode
            NewEmployeeLanguage.EmployeeNumber = EmployeeNumber
            NewEmployeeLanguage.LanguageCode = Language.LanguageCode
            ' The check runs against the collection before each add, so it catches a language the
            ' employee already has and a code repeated in the same request. For example, with
            ' codes A, A, the first A is added and the second throws.
            ValidateInsertEMployeeLanguage(Employee, Language.LanguageCode)
            Employee.EmployeeLanguages.Add(NewEmployeeLanguage)

        Next
        ' One save covers every added language; if a duplicate throws partway through, this save
        ' is never reached.
        UpdateEmployeePersonalInfo(Employee, Commit)
    End Sub

    ''' <summary>
    ''' Previous jobs are built, validated and added to the employee's collection, then saved once
    ''' after the loop.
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

            ' The lookup uses the same request ID on every pass, so every job from one request
            ' gets the same attachment.
            Attachment = Me.GetRequestAttachment(ClusterCode, PropertyCode, RequestID)

            ' When the request has no attachment, the job's document fields stay unset.
            If (Attachment Is Nothing = False) Then
                NewEmployeePrevJob.PrevJobDocument = Attachment.Attachment
                NewEmployeePrevJob.PrevJobDocumentType = Attachment.AttachmentType
            End If

            'Validate Emp Prev Job
            ValidateInsertEmployeePreviousJob(NewEmployeePrevJob)

            'Insert EmpPrevJob
            Employee.EmployeePrevJobs.Add(NewEmployeePrevJob)

        Next
        ' One save covers all added jobs; a validation failure on any job stops the loop before
        ' this save.
        UpdateEmployeePersonalInfo(Employee, Commit)
    End Sub

        ''' <summary>
        ''' Turns each allowance change of a status-change request into a movement allowance row,
        ''' carrying the old amount, the new amount and the change amount as given. This method
        ''' neither validates nor saves.
        ''' </summary>
        Private Sub UpdateAllowancesListInStatusChangeRequest(
            ClusterCode As String,
            PropertyCode As String,
                                                             ByRef EmployeeMovement As EmployeeMovement,
                                                             AllowanceDetails As List(Of AllowanceChangeRequest)
                                                             )

            For Each iDetail In AllowanceDetails
                Dim iEmployeeMovementAllowance As New EmployeeMovementAllowance With {
                    .AllowanceCode = iDetail.AllowanceCode,
                    .ClusterCode = ClusterCode,
                    .NewAllowanceAmount = iDetail.NewAmount,
                    .OldAllowanceAmount = iDetail.CurrentAmount,
                    .AllowanceIncreaseAmount = iDetail.ChangeAmount,
                    .PropertyCode = PropertyCode
                }
                ' Rows are only added to the movement's collection; they are persisted when the
                ' movement itself is saved.
                EmployeeMovement.EmployeeMovementAllowances.Add(iEmployeeMovementAllowance)
            Next
        End Sub

        ''' <summary>
        ''' Turns each ticket change into a dependant ticket-entitlement row holding the old and new
        ''' months per ticket; nothing is validated or saved here.
        ''' </summary>
        Private Sub UpdateDependantTicketEntitlementListInStatusChangeRequest(
            ClusterCode As String,
            PropertyCode As String,
                                                             ByRef EmployeeMovement As EmployeeMovement,
                                                             TicketDetails As List(Of TicketChangeRequest)
                                                             )

            For Each iDetail In TicketDetails
                ' EmployeeNumber comes from the movement, so the movement must already carry it
                ' when this method runs.
                Dim iEmployeeMovementDependantTicketEntitlement As New EmployeeMovementDependantTicketEntitlement With {
                    .ClusterCode = ClusterCode,
                    .PropertyCode = PropertyCode,
                    .EmployeeNumber = EmployeeMovement.EmployeeNumber,
                    .NewMonthsPerTicketEntitlement = iDetail.MonthPerTicketNew,
                    .OldMonthsPerTicketEntitlement = iDetail.MonthPerTicketOld,
                    .DependantNumber = iDetail.DependantNumber
                }
                EmployeeMovement.EmployeeMovementDependantTicketEntitlements.Add(iEmployeeMovementDependantTicketEntitlement)
            Next
        End Sub
    ''' <summary>
    ''' The single save point for the personal-information helpers: it persists whatever the
    ''' Employee holds at this moment through EmployeePrst.Update with the given Commit flag.
    ''' </summary>
    Private Sub UpdateEmployeePersonalInfo(ByVal Employee As Employee, ByVal Commit As Boolean)
        Dim EmployeePrst = New EmployeePrst(DataContext)
        EmployeePrst.Update(Employee, Commit)
    End Sub

    ''' <summary>
    ''' Throws DuplicateKeyException when the employee already lists the code; the exception is
    ''' given the LanguageCode property's name, which is resolved from the lambda instead of a
    ''' literal string.
    ''' </summary>
    Private Sub ValidateInsertEMployeeLanguage(ByVal Employee As Employee, ByVal LanguageCode As String)
        If Employee.EmployeeLanguages.Any(Function(T) T.LanguageCode = LanguageCode) Then
            Throw New DuplicateKeyException(Raldano.Core.MainHelper.GetPropertyName(Of EmployeeLanguage, String)(Function(T) T.LanguageCode))
        End If
    End Sub

    End Class

End Namespace
