Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Interfaces.TK
Imports Xunit
Imports HRService = Raldano.Daltedex.Business.HR.HR
Imports PRService = Raldano.Daltedex.Business.PR.PR
Imports TKService = Raldano.Daltedex.Business.TK.TK

''' <summary>
''' The business bodies that the contracts reach, each called through its contract on the
''' service as the host creates it: the device swipe and the other TK operations of ITK, and the IHR
''' and IPR operations whose contract member calls the body the line holds.
''' </summary>
Public Class JoinedOperationsTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a new connection string and the
    ''' constructor's seeding.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestData.NewConnectionString()
    Private Const C As String = TestData.Cluster, P As String = TestData.PropertyCode, E As String = TestData.EmployeeNumber

    Public Sub New()
        TestData.SeedPropertyAndEmployee(ConnStr)
    End Sub

    ''' <summary>
    ''' Each call builds a new service typed as its contract, so the tests reach the bodies through
    ''' the interface members.
    ''' </summary>
    Private Function TK() As ITK
        Return New TKService(ConnStr)
    End Function

    Private Function HR() As IHR
        Return New HRService(ConnStr)
    End Function

    ''' <summary>
    ''' Loads the seeded employee through a context of its own, applies the change and saves it
    ''' before the services read him.
    ''' </summary>
    Private Sub UpdateEmployee(Change As Action(Of Employee))
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Change(Cxt.Set(Of Employee)().Single(Function(X) X.EmployeeNumber = E))
            Cxt.SaveChanges()
        End Using
    End Sub

    ''' <summary>Device 5 of location 1, which serves property P1, and the employee's badge T1.</summary>
    <Fact>
    Public Sub ProcessTKRecordFromDevice_opens_the_attendance_record_on_a_swipe_and_closes_it_on_the_next()
        ' Badge T1 and the short name Ann, which the device reply starts with.
        UpdateEmployee(Sub(X)
                           X.TKNumber = "T1"
                           X.EmployeeShortName = "Ann"
                       End Sub)
        ' Device 5 belongs to location 1, which serves property P, and the setup caps TK hours at
        ' 16.
        TestData.Add(ConnStr, New Cluster With {.ClusterCode = C, .ClusterName = "North"},
                     New TKLocation With {.ClusterCode = C, .LocationID = 1, .LocationName = "Gate"},
                     New TKLocationProperty With {.ClusterCode = C, .LocationID = 1, .PropertyCode = P},
                     New TKDevice With {.ClusterCode = C, .DeviceNumber = 5, .LocationID = 1, .DirectionCode = "B", .Active = True, .ForTK = True},
                     New ScouterSetup With {.ClusterCode = C, .PropertyCode = P, .TKMaximumHours = 16})
        ' The reply is the short name padded to 16 characters, a bar, then Welcome; this first
        ' swipe opens a record that stays unclosed.
        Assert.Equal("Ann".PadRight(16) & "|Welcome", TK().ProcessTKRecordFromDevice(C, #1/10/2024 8:00:00 AM#, "0", "T1", "5", Nothing))
        Assert.False(TestData.Stored(Of TKRecord)(ConnStr).Single().Closed)
        ' A second swipe on the same badge and device eight hours later answers GoodBye and closes
        ' the record.
        Assert.Equal("Ann".PadRight(16) & "|GoodBye", TK().ProcessTKRecordFromDevice(C, #1/10/2024 4:00:00 PM#, "1", "T1", "5", Nothing))
        ' Still a single record, so the second swipe opened no other.
        Dim Record = TestData.Stored(Of TKRecord)(ConnStr).Single()
        ' The record's end is the time of the second swipe.
        Assert.Equal(#1/10/2024 4:00:00 PM#, Record.EndDate.Value)
        ' The unknown badge T9 gets No Profile! with no name in front.
        Assert.Equal("No Profile!", TK().ProcessTKRecordFromDevice(C, #1/11/2024 8:00:00 AM#, "0", "T9", "5", Nothing))
    End Sub

    <Fact>
    Public Sub SaveDegreeArraysSelection_keeps_the_sessions_selection_and_DeleteVacationTypeArray_removes_one()
        TK().SaveDegreeArraysSelection(C, "S1", New List(Of String) From {"B", "M"})
        ' The second selection for session S1 replaces the first: B is dropped, M kept and P
        ' added.
        TK().SaveDegreeArraysSelection(C, "S1", New List(Of String) From {"M", "P"})
        Assert.Equal({"M", "P"}, TestData.Stored(Of DegreesArray)(ConnStr).Select(Function(D) D.DegreeCode).OrderBy(Function(D) D).ToArray())
        ' A selection of Nothing is refused with ArgumentNullException.
        Assert.Throws(Of ArgumentNullException)(Sub() TK().SaveDegreeArraysSelection(C, "S1", Nothing))
        TestData.Add(ConnStr, New VacationTypesArray With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AL", .SessionID = "S1"},
                     New VacationTypesArray With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "SL", .SessionID = "S1"})
        ' The row to delete is a new object that only carries the keys of the stored AL row.
        TK().DeleteVacationTypeArray(New VacationTypesArray With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AL", .SessionID = "S1"}, True)
        ' Only the SL row of the session remains.
        Assert.Equal("SL", TestData.Stored(Of VacationTypesArray)(ConnStr).Single().VacationTypeCode)
    End Sub

    ''' <summary>Two approved sheets and one not approved; the employee in unit 1.</summary>
    <Fact>
    Public Sub GetSummationApprovedTKDailySheet_sums_the_approved_sheets_and_IFTKRecordApprovedInDailySheet_finds_them()
        ' The employee is placed in unit 1, which the sum's unit argument selects below.
        UpdateEmployee(Sub(X) X.UnitID = 1)
        TestData.Add(ConnStr, New AdminUnit With {.ClusterCode = C, .PropertyCode = P, .UnitID = 1, .UnitName = "All"},
                     New TKDailySheet With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .TKDate = #1/10/2024#, .Approved = True, .ApprovedBy = 1, .ApprovedOn = #1/11/2024#, .LateArrivalHours = 1.5D, .SkipHours = 1D},
                     New TKDailySheet With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .TKDate = #1/11/2024#, .Approved = True, .ApprovedBy = 1, .ApprovedOn = #1/12/2024#, .LateArrivalHours = 2D},
                     New TKDailySheet With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .TKDate = #1/12/2024#, .Approved = False, .LateArrivalHours = 4D})
        Dim Sum = TK().GetSummationApprovedTKDailySheet(C, P, "01/2024", #1/1/2024#, #1/31/2024#, 1, Nothing, Nothing).Single()
        ' 1.5 + 2 = 3.5 late hours from the two approved sheets; the unapproved sheet's 4 hours
        ' are left out, and the sum comes back as text.
        Assert.Equal("3.5", Sum.LateArrivalHours)
        ' 4.5 matches the 3.5 late hours plus the first sheet's 1 skip hour.
        Assert.Equal("4.5", Sum.TotalHours)
        Dim Record As New TKRecord With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .StartDate = #1/10/2024 8:00:00 AM#}
        ' A record starting on 10 January falls on an approved sheet.
        Assert.True(TK().IFTKRecordApprovedInDailySheet(Record))
        Record.StartDate = #1/12/2024 8:00:00 AM#
        ' The sheet of 12 January is not approved, so a record starting then is not found.
        Assert.False(TK().IFTKRecordApprovedInDailySheet(Record))
    End Sub

    <Fact>
    Public Sub GetEmployeeMaxMonthlyLeaveHours_reads_the_vacation_types_limit()
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "PL", .MaxMonthlyLeaveHours = 8D})
        ' The limit of 8 hours is read from the PL row.
        Assert.Equal(8D, TK().GetEmployeeMaxMonthlyLeaveHours(C, P, "PL"))
    End Sub

    <Fact>
    Public Sub GetEmployeeVacationsView_lists_the_years_vacations_with_their_running_balance()
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AL"},
                     New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "SL"},
                     New EmployeeVacation With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .VacationTypeCode = "AL", .AdjustmentFlag = "A", .StartDate = #1/2/2024#, .VacationDays = 10D, .Credit = True},
                     New EmployeeVacation With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .VacationTypeCode = "AL", .AdjustmentFlag = "N", .StartDate = #1/15/2024#, .EndDate = #1/17/2024#, .VacationDays = -3D},
                     New EmployeeVacation With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .VacationTypeCode = "SL", .AdjustmentFlag = "N", .StartDate = #1/20/2024#, .EndDate = #1/20/2024#, .VacationDays = -1D})
        ' All three vacations of 2024, of both types, are listed.
        Dim View = HR().GetEmployeeVacationsView(C, P, E, 2024)
        Assert.Equal(3, View.Count)
        Dim Annual = HR().GetEmployeeVacationsViewByVacationTypeCode(C, P, E, "AL", 2024)
        ' The AL view carries the balance after each row: 10 after the credit, 10 − 3 = 7 after
        ' the leave.
        Assert.Equal({10D, 7D}, Annual.Select(Function(V) V.BalanceAfter).ToArray())
        ' No vacation falls in 2023, so that year's view is empty.
        Assert.Empty(HR().GetEmployeeVacationsView(C, P, E, 2023))
    End Sub

    ''' <summary>Request 1 of the employee, posted by user 1 (employee 000001 of P1).</summary>
    <Fact>
    Public Sub PostVacationRequest_stores_the_requested_vacation_and_approves_the_request()
        ' User 1 is linked to the seeded employee; request 1 is pending with state P and is raised
        ' by that employee for himself.
        TestData.Add(ConnStr, New MainSetup With {.ClusterCode = C, .PropertyCode = P, .MonthDaysModeCode = "1"}, New AttendanceSetup With {.ClusterCode = C, .PropertyCode = P},
                     New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AL"},
                     New User With {.ClusterCode = C, .UserID = 1, .UserName = "Clerk", .DefaultPropertyCode = P, .EmployeeNumber = E},
                     New WFRequest With {.ClusterCode = C, .PropertyCode = P, .RequestID = 1, .RequestTypeID = 1, .RequestDate = #1/5/2024#, .RequestStateCode = "P",
                                         .RequestedByNumber = E, .EmployeeNumber = E, .StateChangedByPropertyCode = P, .StateChangedByEmployeeNumber = E})
        Dim Request As New VacationRequest With {.Description = "Trip", .TicketClass = "Y", .TicketSector = "S1"}
        ' One part of the request: AL from 15 to 17 January.
        Request.VacationDetails.Add(New SubVacationRequest With {.VacationTypeCode = "AL", .StartDate = #1/15/2024#, .EndDate = #1/17/2024#})
        Request.AdultTickets = 1D
        ' With one adult ticket requested and no ticket setup seeded, posting is refused as not
        ' entitled.
        Assert.Throws(Of EmployeeNotEntitledForTicketException)(Sub() HR().PostVacationRequest(C, P, 1, E, Request, #1/15/2024#, 1, True))
        Request.AdultTickets = 0D
        ' With no tickets, and Nothing in place of the date, the same request is posted.
        HR().PostVacationRequest(C, P, 1, E, Request, Nothing, 1, True)
        ' The single stored vacation starts on 15 January and carries the request ID 1.
        Dim Vacation = TestData.Stored(Of EmployeeVacation)(ConnStr).Single()
        Assert.Equal(#1/15/2024#, Vacation.StartDate)
        Assert.Equal(1L, Vacation.WFRequestID)
        ' Posting moves the request from P to A.
        Assert.Equal("A", TestData.Stored(Of WFRequest)(ConnStr).Single().RequestStateCode)
    End Sub

    <Fact>
    Public Sub ValidateEmployeeTerminationDate_and_CheckTransactionsAfterTerminationDate_check_the_date_by_keys()
        TestData.Add(ConnStr, New HRSetup With {.ClusterCode = C, .PropertyCode = P})
        ' 20 January 2024 passes.
        HR().ValidateEmployeeTerminationDate(C, P, E, #1/20/2024#)
        ' 20 December 2023 falls in a closed month and is refused.
        Assert.Throws(Of EmployeeTerminationDateInClosedMonthException)(Sub() HR().ValidateEmployeeTerminationDate(C, P, E, #12/20/2023#))
        ' With no transactions stored, the check passes.
        HR().CheckTransactionsAfterTerminationDate(C, P, E, #1/20/2024#)
        ' A leave from 15 to 17 January and an overtime on 10 January.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AL"},
                     New EmployeeVacation With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .VacationTypeCode = "AL", .AdjustmentFlag = "N", .StartDate = #1/15/2024#, .EndDate = #1/17/2024#, .VacationDays = -3D},
                     New Overtime With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .OTDate = #1/10/2024#, .DocumentNumber = "1", .PayMonth = "01/2024", .OTTypeCode = "N"})
        ' Both end before 20 January, so that termination date passes.
        HR().CheckTransactionsAfterTerminationDate(C, P, E, #1/20/2024#)
        ' 16 January falls before the leave ends on 17 January.
        Assert.Throws(Of EmployeeHasTransactionsAfterTerminationDateException)(Sub() HR().CheckTransactionsAfterTerminationDate(C, P, E, #1/16/2024#))
    End Sub

    <Fact>
    Public Sub InsertEmployeeOfficialDocument_stores_the_views_document_and_DeleteEmployeeOfficialDocument_removes_it_by_keys()
        TestData.Add(ConnStr, New OfficialDocumentType With {.ClusterCode = C, .PropertyCode = P, .DocumentTypeCode = 7, .DocumentTypeName = "Passport", .ExpiryDateRequired = False},
                     New EmployeeDependant With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .DependantNumber = 1, .DependantName = "Child", .BirthDate = #5/5/2015#})
        ' A view of type 7 with one attachment page of two bytes.
        Dim View As New OfficialDocument With {.DocumentTypeCode = 7, .DocumentNumber = "PX1",
            .AttachmentsView = New List(Of OfficialDocumentAttachment) From {New OfficialDocumentAttachment With {.PageNumber = 1, .Attachment = {1, 2}, .AttachmentType = "png"}}}
        HR().InsertEmployeeOfficialDocument(C, P, E, View, True)
        ' The view's document is stored under the employee with its number.
        Assert.Equal("PX1", TestData.Stored(Of EmployeeOfficialDocument)(ConnStr).Single().DocumentNumber)
        ' Its attachment is stored too, with page 1.
        Assert.Equal(1, TestData.Stored(Of EmployeeOfficialDocumentAttachment)(ConnStr).Single().PageNumber)
        ' A second document of type 7 for the same employee is a duplicate key.
        Assert.Throws(Of DuplicateKeyException)(Sub() HR().InsertEmployeeOfficialDocument(C, P, E, View, True))
        ' The same view can still be stored for dependant 1, in its own table.
        HR().InsertEmployeeDependantOfficialDocument(C, P, E, 1, View, True)
        Assert.Equal(1, TestData.Stored(Of EmployeeDependantOfficialDocument)(ConnStr).Single().DependantNumber)
        ' The delete needs only the keys and type 7.
        HR().DeleteEmployeeOfficialDocument(C, P, E, 7, True)
        Assert.Empty(TestData.Stored(Of EmployeeOfficialDocument)(ConnStr))
    End Sub

    <Fact>
    Public Sub InsertEmployeeOfficialDocument_refuses_a_document_without_the_number_its_type_requires()
        ' Type 7 requires a document number here.
        TestData.Add(ConnStr, New OfficialDocumentType With {.ClusterCode = C, .PropertyCode = P, .DocumentTypeCode = 7, .DocumentTypeName = "Passport", .DocumentNumberRequired = True, .ExpiryDateRequired = False})
        Dim Refused = Assert.Throws(Of RequiredFieldException)(Sub() HR().InsertEmployeeOfficialDocument(C, P, E, New OfficialDocument With {.DocumentTypeCode = 7}, True))
        ' FieldName names the missing field.
        Assert.Equal("DocumentNumber", Refused.FieldName)
        Assert.Empty(TestData.Stored(Of EmployeeOfficialDocument)(ConnStr))
    End Sub

    <Fact>
    Public Sub InsertEmployeeDependantOfficialDocument_refuses_a_second_document_of_a_type_for_the_dependant()
        TestData.Add(ConnStr, New OfficialDocumentType With {.ClusterCode = C, .PropertyCode = P, .DocumentTypeCode = 7, .DocumentTypeName = "Passport", .ExpiryDateRequired = False},
                     New EmployeeDependant With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .DependantNumber = 1, .DependantName = "Child", .BirthDate = #5/5/2015#})
        HR().InsertEmployeeDependantOfficialDocument(C, P, E, 1, New OfficialDocument With {.DocumentTypeCode = 7, .DocumentNumber = "PX1"}, True)
        ' A second type 7 document for dependant 1 is refused even with another number.
        Assert.Throws(Of DuplicateKeyException)(Sub() HR().InsertEmployeeDependantOfficialDocument(C, P, E, 1, New OfficialDocument With {.DocumentTypeCode = 7, .DocumentNumber = "PX2"}, True))
        ' The first document, PX1, stays.
        Assert.Equal("PX1", TestData.Stored(Of EmployeeDependantOfficialDocument)(ConnStr).Single().DocumentNumber)
    End Sub

    <Fact>
    Public Sub DeleteEmployeeSuspension_removes_the_suspension_of_the_keys_and_refuses_one_of_a_closed_month()
        TestData.Add(ConnStr, New EmployeeSuspension With {.ClusterCode = C, .PropertyCode = P, .SuspensionID = 1, .EmployeeNumber = E, .StartDate = #1/10/2024#, .EndDate = #1/14/2024#},
                     New EmployeeSuspension With {.ClusterCode = C, .PropertyCode = P, .SuspensionID = 2, .EmployeeNumber = E, .StartDate = #12/10/2023#, .EndDate = #12/14/2023#})
        ' Suspension 1, in January, is removed.
        HR().DeleteEmployeeSuspension(C, P, 1, 1)
        ' Suspension 2, in December 2023, is refused.
        Assert.Throws(Of DeleteEmployeeSuspensionStartDateException)(Sub() HR().DeleteEmployeeSuspension(C, P, 2, 1))
        ' Only suspension 2 remains.
        Assert.Equal(2, TestData.Stored(Of EmployeeSuspension)(ConnStr).Single().SuspensionID)
    End Sub

    <Fact>
    Public Sub GetOvertimeSheetViewByEmployee_of_IHR_gives_PRs_sheet_of_the_employee()
        ' Two employees share document D1; the sheet is asked for the seeded employee only.
        TestData.Add(ConnStr, New Employee With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .EmployeeStateCode = "C", .GenderCode = "M"},
                     New Overtime With {.ClusterCode = C, .PropertyCode = P, .PayMonth = "01/2024", .OTDate = #1/10/2024#, .DocumentNumber = "D1", .EmployeeNumber = E, .OTTypeCode = "N", .OTHours = 6D, .PayRate = 6.25D},
                     New Overtime With {.ClusterCode = C, .PropertyCode = P, .PayMonth = "01/2024", .OTDate = #1/10/2024#, .DocumentNumber = "D1", .EmployeeNumber = "000002", .OTTypeCode = "N", .OTHours = 2D, .PayRate = 6.25D})
        Dim Sheet = HR().GetOvertimeSheetViewByEmployee(C, P, "01/2024", E).Single()
        ' His 6 hours, not the 2 of employee 000002.
        Assert.Equal(6D, Sheet.OTHours)
        ' February has no overtime.
        Assert.Empty(HR().GetOvertimeSheetViewByEmployee(C, P, "02/2024", E))
    End Sub

    <Fact>
    Public Sub GetVacationTypesForAccuralPaymentsSheet_lists_the_accrued_types_paid_by_an_allowance()
        ' AL is accrued and paid through allowance VP, SL is accrued without an allowance, UL has
        ' the allowance but is not accrued.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AL", .Accrued = True, .PaymentAllowanceCode = "VP"},
                     New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "SL", .Accrued = True},
                     New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "UL", .PaymentAllowanceCode = "VP"})
        ' The PR service is called through its IPR contract.
        Dim Types = DirectCast(New PRService(ConnStr), IPR).GetVacationTypesForAccuralPaymentsSheet(C, P)
        ' Only AL is both accrued and paid by an allowance.
        Assert.Equal("AL", Types.Single().VacationTypeCode)
    End Sub

End Class
