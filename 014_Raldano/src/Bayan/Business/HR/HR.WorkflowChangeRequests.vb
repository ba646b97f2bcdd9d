' Turns approved workflow requests into HR records. Public-holiday work becomes vacation credit
' entries, and salary-transfer rows become inserts, updates, deletes or deactivations of employee
' bank records. A status change becomes one employee movement with per-type children, and a
' personal-information change is routed to one update routine. Each Post method stages its changes
' by passing False to the helpers' save flag. It then marks the request posted through
' PostWFRequest and calls SaveChanges(True) only when Commit is True, so a caller can post several
' requests and save them together.
Imports System.Data.Entity
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.WFRequests

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR


        ''' <summary>
        ''' Builds one vacation entry for every employee listed in the request, each covering the
        ''' same DateFrom to DateTo range. The credited days are scaled by the credit factor of
        ''' VacationTypeCode. Each entry is stamped with RequestID so it stays tied to the request.
        ''' The employee's own cluster and property go on the entry, but the vacation-type lookup,
        ''' the cut-off check and the employee lookup use the ClusterCode and PropertyCode
        ''' arguments.
        ''' </summary>
        Public Sub PostPublicHolidayWorkRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, PublicHolidayWorkRequest As WFRequests.PublicHolidaysRequest, VacationTypeCode As String, UserID As Integer, Commit As Boolean) Implements IHR.PostPublicHolidayWorkRequest
            For Each Employee In PublicHolidayWorkRequest.Employees
                ' A fresh entity per employee, so no field set for one employee carries over to
                ' the next.
                Dim EmployeeVacation As New EmployeeVacation

                'Vacation Main Data
                EmployeeVacation.ClusterCode = Employee.EmployeeCluster
                EmployeeVacation.PropertyCode = Employee.EmployeeProperty
                EmployeeVacation.EmployeeNumber = Employee.EmployeeNumber
                EmployeeVacation.WFRequestID = RequestID
                ' Every entry created here gets the same fixed adjustment flag, whatever the
                ' employee or vacation type.
                EmployeeVacation.AdjustmentFlag = "D"

                'Vacation Data
                EmployeeVacation.StartDate = PublicHolidayWorkRequest.DateFrom
                EmployeeVacation.EndDate = PublicHolidayWorkRequest.DateTo

                ' The day count includes both ends, so a range from the 1st to the 3rd gives
                ' DateDiff 2, plus 1, for 3 days. EndDate is read through .Value, so a request
                ' with no DateTo throws InvalidOperationException here before anything is staged
                ' for this employee.
                Dim vacationDuration As Long = DateDiff(DateInterval.Day, EmployeeVacation.StartDate, EmployeeVacation.EndDate.Value) + 1
                ' The factor is looked up again on every pass, although the arguments never change
                ' inside the loop.
                Dim VactionFactor = GetST().GetVacationType(ClusterCode, PropertyCode, VacationTypeCode).CreditFactor
                ' Worked example: 3 days with a credit factor of 2 records 6 vacation days, and a
                ' factor of 0.5 records 1.5.
                EmployeeVacation.VacationDays = vacationDuration * VactionFactor

                ' Created as a credit entry that is not yet posted and has no document number or
                ' TK posting link. Entries added by the system or by TK are told apart from this
                ' one by the two False flags.
                EmployeeVacation.Credit = True
                EmployeeVacation.AddedBySystem = False
                EmployeeVacation.AddedByTK = False
                EmployeeVacation.DocumentNumber = Nothing
                EmployeeVacation.TKPostingID = Nothing
                EmployeeVacation.Posted = False
                EmployeeVacation.VacationDescription = PublicHolidayWorkRequest.Description
                EmployeeVacation.VacationTypeCode = VacationTypeCode

                ' If the range crosses a cut-off period, the entry goes to
                ' SplitEmployeeVacationBeforePosting together with the request's description. No
                ' employee record is loaded on that path. Otherwise the whole entry is inserted
                ' against the employee loaded with the request's cluster and property.
                Dim doesOverLap = GetST().VacationViolatesCutOffPeriod(ClusterCode, PropertyCode, EmployeeVacation.StartDate, EmployeeVacation.EndDate)
                If doesOverLap Then
                    SplitEmployeeVacationBeforePosting(EmployeeVacation, RequestID, PublicHolidayWorkRequest.Description, UserID, False)
                Else
                    Dim Emp = GetEmployee(ClusterCode, PropertyCode, Employee.EmployeeNumber)
                    InsertEmployeeVacation(Emp, EmployeeVacation, UserID, False, True, False)
                End If

            Next
            ' The request is posted even when the employee list is empty. The acting user's
            ' default property and employee number are recorded as the poster, while the request
            ' is identified by the ClusterCode and PropertyCode arguments.
            Dim User = GetST().GetUser(ClusterCode, UserID)
            PostWFRequest(ClusterCode, PropertyCode, RequestID, User.DefaultPropertyCode, User.EmployeeNumber, False)

            ' With Commit False, everything above stays pending until the caller saves, which lets
            ' this post join a larger unit of work.
            If Commit Then
                SaveChanges(True)
            End If
        End Sub

        ''' <summary>
        ''' Each transfer detail carries a State string that picks the action. "Added" inserts a new
        ''' active bank record, "Modified" edits or replaces an existing one, and "Stopped"
        ''' deactivates one. Any other state, including an empty one, is skipped without error. All
        ''' bank records belong to the single EmployeeNumber argument and are found by cluster,
        ''' property, employee number and bank branch code.
        ''' </summary>
        Public Sub PostSalaryTransferRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, SalaryTransferRequest As WFRequests.SalaryTransferRequest, UserID As Integer, Commit As Boolean) Implements IHR.PostSalaryTransferRequest
            For Each transferDetail In SalaryTransferRequest.SalaryTransferDetails
                Dim state As String = transferDetail.State
                Select Case state
                    Case "Added"

                        ' A new record is always created active and linked to this request. It
                        ' takes every transfer field from the detail, including the branch code.
                        Dim EmployeeBank As New EmployeeBank
                        EmployeeBank.ClusterCode = ClusterCode
                        EmployeeBank.PropertyCode = PropertyCode
                        EmployeeBank.EmployeeNumber = EmployeeNumber
                        EmployeeBank.WFRequestID = RequestID
                        EmployeeBank.TransferAmount = transferDetail.TransferAmount
                        EmployeeBank.IBAN = transferDetail.IBAN
                        EmployeeBank.SwiftCode = transferDetail.SwiftCode
                        EmployeeBank.BeneficiaryName = transferDetail.Beneficiary
                        EmployeeBank.BankAccountNumber = transferDetail.AccountNumber
                        EmployeeBank.BankBranchCode = transferDetail.BankBranch
                        EmployeeBank.Active = True
                        InsertEmployeeBank(EmployeeBank, UserID, False)

                    Case "Modified"
                        ' The existing record is found by its original branch code, because the
                        ' detail's BankBranch may already hold a new value.
                        Dim EmployeeBank = GetEmployeeBank(ClusterCode, PropertyCode, EmployeeNumber, transferDetail.OriginalBankBranch)
                        ' When the branch is unchanged, the record is edited in place and keeps
                        ' its identity. Its BankBranchCode and Active flag are left as they were.
                        If transferDetail.BankBranch = transferDetail.OriginalBankBranch Then
                            EmployeeBank.WFRequestID = RequestID
                            EmployeeBank.TransferAmount = transferDetail.TransferAmount
                            EmployeeBank.IBAN = transferDetail.IBAN
                            EmployeeBank.SwiftCode = transferDetail.SwiftCode
                            EmployeeBank.BeneficiaryName = transferDetail.Beneficiary
                            EmployeeBank.BankAccountNumber = transferDetail.AccountNumber
                            UpdateEmployeeBank(EmployeeBank, UserID, False)
                        Else
                            ' Records are looked up by branch code, so a branch change is handled
                            ' by deleting the old record and inserting a replacement under the new
                            ' branch. Example: OriginalBankBranch 010 and BankBranch 020 removes
                            ' the 010 record and adds an active 020 record.
                            DeleteEmployeeBank(EmployeeBank, UserID, False)

                            Dim NewEmployeeBank As New EmployeeBank
                            NewEmployeeBank.ClusterCode = ClusterCode
                            NewEmployeeBank.PropertyCode = PropertyCode
                            NewEmployeeBank.EmployeeNumber = EmployeeNumber
                            NewEmployeeBank.WFRequestID = RequestID
                            NewEmployeeBank.TransferAmount = transferDetail.TransferAmount
                            NewEmployeeBank.IBAN = transferDetail.IBAN
                            NewEmployeeBank.SwiftCode = transferDetail.SwiftCode
                            NewEmployeeBank.BeneficiaryName = transferDetail.Beneficiary
                            NewEmployeeBank.BankAccountNumber = transferDetail.AccountNumber
                            NewEmployeeBank.BankBranchCode = transferDetail.BankBranch
                            NewEmployeeBank.Active = True
                            InsertEmployeeBank(NewEmployeeBank, UserID, False)
                        End If

                    Case "Stopped"
                        ' Stopping looks the record up by the current BankBranch. It clears Active
                        ' instead of deleting, so the row and its history stay.
                        Dim EmployeeBank = GetEmployeeBank(ClusterCode, PropertyCode, EmployeeNumber, transferDetail.BankBranch)
                        EmployeeBank.Active = False
                        UpdateEmployeeBank(EmployeeBank, UserID, False)

                End Select

            Next
            ' The request is posted even when no detail matched a known state.
            Dim User = GetST().GetUser(ClusterCode, UserID)
            PostWFRequest(ClusterCode, PropertyCode, RequestID, User.DefaultPropertyCode, User.EmployeeNumber, False)

            If Commit Then
                SaveChanges(True)
            End If
        End Sub

        ''' <summary>
        ''' Builds a single EmployeeMovement for the employee, dated from the request and optionally
        ''' carrying the request's attachment. Every selected movement type adds one detail row.
        ''' Codes 1 to 4 and 7 to 11 also fill a type-specific child object, and code 6 hands
        ''' allowance rows to a helper. Any other code, such as 5, adds only the detail row. The
        ''' movement is inserted once, after every type has been applied.
        ''' </summary>
        Public Sub PostStatusChangeRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, StatusChangeRequest As WFRequests.StatesChangeRequest, UserID As Integer, Commit As Boolean) Implements IHR.PostStatusChangeRequest
            Dim EmployeeMovement As New EmployeeMovement

            EmployeeMovement.ClusterCode = ClusterCode
            EmployeeMovement.PropertyCode = PropertyCode
            EmployeeMovement.EmployeeNumber = EmployeeNumber

            EmployeeMovement.MovementDate = StatusChangeRequest.MovmentDate
            ' The attachment is optional. Without one, the movement's document and document type
            ' are left unset.
            Dim MovementAttachment = GetRequestAttachment(ClusterCode, PropertyCode, RequestID)

            If MovementAttachment IsNot Nothing Then
                EmployeeMovement.MovementDocument = MovementAttachment.Attachment
                EmployeeMovement.MovementDocumentType = MovementAttachment.AttachmentType
            End If

            EmployeeMovement.WFRequestID = RequestID
            For Each movType In StatusChangeRequest.MovmentTypes
                Dim AMovementDetail As New EmployeeMovementDetail

                ' The detail row gets only the cluster and the type ID. It is linked to its
                ' movement by being added to the movement's detail collection, not by key fields
                ' set here.
                AMovementDetail.ClusterCode = EmployeeMovement.ClusterCode
                AMovementDetail.MovementTypeID = movType.MovmentTypeCode
                EmployeeMovement.EmployeeMovementDetails.Add(AMovementDetail)


                ' If the same code appears twice, a new child object replaces the earlier one, so
                ' only the last occurrence's values are kept.
                Select Case movType.MovmentTypeCode

                    Case 1 'Salary
                        EmployeeMovement.EmployeeMovementIncreas = New EmployeeMovementIncreas
                        Dim AEmployeeMovementIncreas = EmployeeMovement.EmployeeMovementIncreas

                        ' For salary, the old value is the employee's last recorded salary, not a
                        ' value taken from the request. The new salary is old plus the change, for
                        ' example 5000 + 250 = 5250. A negative change amount lowers it.
                        Dim OldSalary = GetLastEmployeeSalary(ClusterCode, PropertyCode, EmployeeNumber)
                        AEmployeeMovementIncreas.ClusterCode = ClusterCode
                        AEmployeeMovementIncreas.OldBasicSalary = OldSalary
                        AEmployeeMovementIncreas.IncreaseAmount = StatusChangeRequest.SalaryChangeAmount
                        AEmployeeMovementIncreas.NewBasicSalary = Decimal.Add(OldSalary, StatusChangeRequest.SalaryChangeAmount)

                    Case 2 'Administrative Unit
                        EmployeeMovement.EmployeeMovementUnit = New EmployeeMovementUnit
                        Dim AEmployeeMovementUnit = EmployeeMovement.EmployeeMovementUnit
                        AEmployeeMovementUnit.ClusterCode = ClusterCode
                        AEmployeeMovementUnit.PropertyCode = PropertyCode
                        ' The old and new unit IDs are copied as the request supplies them,
                        ' without checking them against the employee's current unit.
                        AEmployeeMovementUnit.OldUnitID = StatusChangeRequest.AdminUnitUnitIDOld
                        AEmployeeMovementUnit.NewUnitID = StatusChangeRequest.AdminUnitUnitIDNew

                    Case 3 'Occupation
                        EmployeeMovement.EmployeeMovementOccupation = New EmployeeMovementOccupation
                        Dim AEmployeeMovementOccupation = EmployeeMovement.EmployeeMovementOccupation
                        AEmployeeMovementOccupation.ClusterCode = ClusterCode
                        AEmployeeMovementOccupation.PropertyCode = PropertyCode
                        AEmployeeMovementOccupation.OldOccupationCode = StatusChangeRequest.OccupationCodeOld
                        AEmployeeMovementOccupation.NewOccupationCode = StatusChangeRequest.OccupatationCodeNew

                    Case 4 'Grade
                        EmployeeMovement.EmployeeMovementGrade = New EmployeeMovementGrade
                        Dim AEmployeeMovementGrade = EmployeeMovement.EmployeeMovementGrade
                        AEmployeeMovementGrade.ClusterCode = ClusterCode
                        AEmployeeMovementGrade.PropertyCode = PropertyCode
                        AEmployeeMovementGrade.OldGradeCode = StatusChangeRequest.GradeCodeOld
                        AEmployeeMovementGrade.NewGradeCode = StatusChangeRequest.GradeCodeNew
                    Case 6
                        ' Code 6 creates no child object here. The helper receives the movement so
                        ' it can attach the allowance details itself.
                        UpdateAllowancesListInStatusChangeRequest(ClusterCode, PropertyCode, EmployeeMovement, StatusChangeRequest.AllowanceDetails)

                    Case 7 'MaritalState
                        EmployeeMovement.EmployeeMovementContractMaritalState = New EmployeeMovementContractMaritalState
                        Dim AEmployeeMovementContractMaritalState = EmployeeMovement.EmployeeMovementContractMaritalState
                        AEmployeeMovementContractMaritalState.ClusterCode = ClusterCode
                        AEmployeeMovementContractMaritalState.OldContractMaritalStateCode = StatusChangeRequest.MaritalStatesCodeOld
                        AEmployeeMovementContractMaritalState.NewContractMaritalStateCode = StatusChangeRequest.MaritalStatesCodeNew

                    Case 8 'TicketEntitlements
                        EmployeeMovement.EmployeeMovementTicketEntitlement = New EmployeeMovementTicketEntitlement
                        Dim AEmployeeMovementTicketEntitlement = EmployeeMovement.EmployeeMovementTicketEntitlement
                        AEmployeeMovementTicketEntitlement.ClusterCode = ClusterCode
                        AEmployeeMovementTicketEntitlement.PropertyCode = PropertyCode
                        ' Blank or whitespace-only old ticket values are stored as Nothing rather
                        ' than as empty strings. The new values below are copied unchanged, with
                        ' no such check.
                        If String.IsNullOrWhiteSpace(StatusChangeRequest.MonthsPerTicketEntitlementsOld) Then
                            AEmployeeMovementTicketEntitlement.OldMonthsPerTicketEntitlement = Nothing
                        Else
                            AEmployeeMovementTicketEntitlement.OldMonthsPerTicketEntitlement = StatusChangeRequest.MonthsPerTicketEntitlementsOld
                        End If

                        If String.IsNullOrWhiteSpace(StatusChangeRequest.TicketClassCodeOld) Then
                            AEmployeeMovementTicketEntitlement.OldTicketClassCode = Nothing
                        Else
                            AEmployeeMovementTicketEntitlement.OldTicketClassCode = StatusChangeRequest.TicketClassCodeOld
                        End If

                        If String.IsNullOrWhiteSpace(StatusChangeRequest.TicketSectorCodeOld) Then
                            AEmployeeMovementTicketEntitlement.OldTicketSectorCode = Nothing
                        Else
                            AEmployeeMovementTicketEntitlement.OldTicketSectorCode = StatusChangeRequest.TicketSectorCodeOld
                        End If

                        AEmployeeMovementTicketEntitlement.NewMonthsPerTicketEntitlement = StatusChangeRequest.MonthsPerTicketEntitlementsNew
                        AEmployeeMovementTicketEntitlement.NewTicketClassCode = StatusChangeRequest.TicketClassCodeNew
                        AEmployeeMovementTicketEntitlement.NewTicketSectorCode = StatusChangeRequest.TicketSectorCodeNew

                        ' Dependants' ticket entitlements are attached to the same movement by the
                        ' helper, alongside the employee's own entitlement.
                        UpdateDependantTicketEntitlementListInStatusChangeRequest(ClusterCode, PropertyCode, EmployeeMovement, StatusChangeRequest.TicketDetails)

                    Case 9 'Bonus Eligibility
                        EmployeeMovement.EmployeeMovementBonusEligibility = New EmployeeMovementBonusEligibility
                        Dim AEmployeeMovementBonusEligibility = EmployeeMovement.EmployeeMovementBonusEligibility
                        AEmployeeMovementBonusEligibility.ClusterCode = ClusterCode
                        AEmployeeMovementBonusEligibility.OldEligibleForBonus = StatusChangeRequest.EligibilityOld
                        AEmployeeMovementBonusEligibility.NewEligibleForBonus = StatusChangeRequest.EligibilityNew

                    Case 10 'Service Charge
                        EmployeeMovement.EmployeeMovementServiceCharge = New EmployeeMovementServiceCharge
                        Dim AEmployeeMovementServiceCharge = EmployeeMovement.EmployeeMovementServiceCharge
                        AEmployeeMovementServiceCharge.ClusterCode = ClusterCode
                        ' The new service-charge type decides where both values go. "Amount" fills
                        ' the old and new amount pair, and "Points" fills the points pair. Any
                        ' other value leaves the child with only its cluster code. The old value
                        ' is stored under the new type even if the employee's previous type was
                        ' different.
                        If StatusChangeRequest.SCTypeNew = "Amount" Then
                            AEmployeeMovementServiceCharge.OldSCAmount = StatusChangeRequest.SCValueOld
                            AEmployeeMovementServiceCharge.NewSCAmount = StatusChangeRequest.SCValueNew
                        ElseIf StatusChangeRequest.SCTypeNew = "Points" Then
                            AEmployeeMovementServiceCharge.OldSCPoints = StatusChangeRequest.SCValueOld
                            AEmployeeMovementServiceCharge.NewSCPoints = StatusChangeRequest.SCValueNew

                        End If

                    Case 11 'OverTime Eligibility
                        EmployeeMovement.EmployeeMovementOvertimeEligibility = New EmployeeMovementOvertimeEligibility
                        Dim AEmployeeMovementOvertimeEligibility = EmployeeMovement.EmployeeMovementOvertimeEligibility
                        AEmployeeMovementOvertimeEligibility.ClusterCode = ClusterCode
                        AEmployeeMovementOvertimeEligibility.OldEligibleForOvertime = StatusChangeRequest.OverTimeEligibilityOld
                        AEmployeeMovementOvertimeEligibility.NewEligibleForOvertime = StatusChangeRequest.OverTimeEligibilityNew
                End Select
            Next
            ' The movement, its details and its children are inserted together here, without
            ' saving. A request with no movement types still inserts a movement with no detail
            ' rows.
            InsertEmployeeMovement(EmployeeMovement, UserID, False)
            ' The request is marked posted against the acting user's default property and employee
            ' number.
            Dim User = GetST().GetUser(ClusterCode, UserID)
            PostWFRequest(ClusterCode, PropertyCode, RequestID, User.DefaultPropertyCode, User.EmployeeNumber, False)
            ' SaveChanges runs only when Commit is True.
            If Commit Then
                SaveChanges(True)
            End If
        End Sub

        ''' <summary>
        ''' Loads the employee once and lets ChangeType pick exactly one update routine, each called
        ''' with its save flag set to False. Simple field changes receive the loaded employee
        ''' entity. List-type changes, such as dependants, degrees, languages and previous jobs,
        ''' also receive the cluster, property and employee number. Some routines take UserID and
        ''' others do not. A ChangeType matching no case changes nothing.
        ''' </summary>
        Public Sub PostChangePersonalInformationRequest(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, RequestID As Integer, ChangePersonalInformationsRequest As WFRequests.ChangePersonalInformationsRequest, UserID As Integer, Commit As Boolean) Implements IHR.PostChangePersonalInformationRequest
            Dim Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            Select Case ChangePersonalInformationsRequest.ChangeType
                Case "Name"
                    ' The four name parts and their four alternate forms are always passed
                    ' together, so a name change replaces all eight values at once.
                    UpdateEmployeeName(Employee, ChangePersonalInformationsRequest.EmployeeName1, ChangePersonalInformationsRequest.EmployeeName2, ChangePersonalInformationsRequest.EmployeeName3, ChangePersonalInformationsRequest.EmployeeName4, ChangePersonalInformationsRequest.EmployeeName1Alternate, ChangePersonalInformationsRequest.EmployeeName2Alternate, ChangePersonalInformationsRequest.EmployeeName3Alternate, ChangePersonalInformationsRequest.EmployeeName4Alternate, UserID, False)
                Case "MaritalState"
                    UpdateEmployeeMaritalState(Employee, ChangePersonalInformationsRequest.MaritalStateCode, UserID, False)
                Case "Nationality"
                    UpdateEmployeeNationality(Employee, ChangePersonalInformationsRequest.NationalityCode, False)
                Case "Religion"
                    UpdateEmployeeReligion(Employee, ChangePersonalInformationsRequest.ReligionCode, UserID, False)
                Case "BloodType"
                    UpdateEmployeeBlood(Employee, ChangePersonalInformationsRequest.BloodTypeCode, False)
                Case "BirthInfo"
                    UpdateEmployeeBirthData(Employee, ChangePersonalInformationsRequest.BirthDate, ChangePersonalInformationsRequest.BirthPlace, UserID, False)
                Case "Address"
                    UpdateEmployeeAddress(Employee, ChangePersonalInformationsRequest.Address, ChangePersonalInformationsRequest.AddressAlternate, ChangePersonalInformationsRequest.POBox, ChangePersonalInformationsRequest.PostalCode, ChangePersonalInformationsRequest.HomePhone, False)
                Case "MobileNumber"
                    UpdateEmployeeMobileNumber(Employee, ChangePersonalInformationsRequest.MobileNumber, False)
                Case "Email"
                    UpdateEmployeeEmail(Employee, ChangePersonalInformationsRequest.Email, False)
                Case "NationalNumber"
                    UpdateEmployeeNationalNumber(Employee, ChangePersonalInformationsRequest.NationalNumber, False)
                Case "OfficialDocuments"
                    UpdateEmployeeOfficialDocument(ClusterCode, PropertyCode, Employee, ChangePersonalInformationsRequest.OfficialDocument, False)
                Case "DependantOfficialDocument"
                    ' The dependant-document routine receives the employee number, not the loaded
                    ' Employee entity.
                    UpdateEmployeeDependantOfficialDocumant(ClusterCode, PropertyCode, EmployeeNumber, ChangePersonalInformationsRequest.DependantOfficialDocument, False)
                Case "Dependants"
                    UpdateEmployeeDependants(ClusterCode, PropertyCode, EmployeeNumber, Employee, ChangePersonalInformationsRequest.EmployeeDependants, UserID, False)
                Case "Degrees"
                    UpdateEmployeeDegrees(ClusterCode, PropertyCode, EmployeeNumber, Employee, ChangePersonalInformationsRequest.EmployeeDegrees, False)
                Case "Languages"
                    UpdateEmployeeLanguages(ClusterCode, PropertyCode, EmployeeNumber, Employee, ChangePersonalInformationsRequest.EmployeeLanguages, False)
                Case "PrevJobs"
                    ' Previous jobs is the only personal-information change that passes RequestID
                    ' on to its routine.
                    UpdateEmployeePrevJobs(ClusterCode, PropertyCode, EmployeeNumber, Employee, ChangePersonalInformationsRequest.EmployeePrevJobs, RequestID, False)
            End Select

            ' The request is posted whether or not ChangeType matched one of the cases above.
            Dim User = GetST().GetUser(ClusterCode, UserID)
            PostWFRequest(ClusterCode, PropertyCode, RequestID, User.DefaultPropertyCode, User.EmployeeNumber, False)
            ' Without Commit, the update and the posting stay pending for the caller's own
            ' SaveChanges.
            If Commit Then
                SaveChanges(True)
            End If
        End Sub

    End Class
End Namespace
