Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Core
Imports Xunit
Imports SalaryIncrease = Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.SalaryIncrease

''' <summary>
''' The operations that the Bayan contracts declare, or whose contract members call
''' their body, called through the contract on the service class as the host creates it.
''' </summary>
Public Class JoinedOperationsTests

    Private ReadOnly ConnStr As String = TestData.NewConnectionString()
    Private Const C As String = TestData.Cluster
    Private Const P As String = TestData.Prop

    Public Sub New()
        TestData.SeedProperty(ConnStr)
        TestData.SeedEmployee(ConnStr, "000002")
    End Sub

    Private Function HR() As IHR
        Return New HR(ConnStr)
    End Function

    Private Function PR() As IPR
        Return New PR(ConnStr)
    End Function

    Private Function ST() As IST
        Return New ST(ConnStr)
    End Function

    ''' <summary>
    ''' The sheet lists the employee with an increase in the month; the import updates his increase,
    ''' adds one for the employee without, and drops a row of an employee outside the sheet.
    ''' </summary>
    <Fact>
    Public Sub SalaryIncreaseSheetIsImported()
        TestData.SeedEmployee(ConnStr, "000003")
        Dim Movement As New EmployeeMovement With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .MovementID = 1, .MovementDate = #1/1/2024#, .PayMonth = TestData.Month,
                                                  .EmployeeMovementIncreas = New EmployeeMovementIncreas With {.ClusterCode = C, .MovementID = 1, .OldBasicSalary = 1000D, .IncreaseAmount = 100D, .NewBasicSalary = 1100D, .StartDate = #1/1/2024#}}
        TestData.Add(ConnStr, Movement, New EmployeeEmployeeType With {.ClusterCode = C, .EmployeePropertyCode = P, .EmployeeNumber = "000002", .EmployeeTypePropertyCode = P, .EmployeeTypeCode = "E"})
        Dim Types As New List(Of String) From {"E"}

        Assert.Equal({"000002"}, PR().GetSalaryIncreasesSheetView(C, P, TestData.Month, Types, "C", "USD", P, "000002").Select(Function(R) R.EmployeeNumber))
        Dim Imported = PR().ImportSalaryIncreasesSheet(C, P, TestData.Month, Types, "C", "USD", P, "000002", New List(Of SalaryIncrease) From {
            New SalaryIncrease With {.EmployeeNumber = "000002", .OldSalary = 1000D, .IncreaseAmount = 150D},
            New SalaryIncrease With {.EmployeeNumber = "000003", .OldSalary = 1000D, .IncreaseAmount = 50D},
            New SalaryIncrease With {.EmployeeNumber = "000009", .OldSalary = 1000D, .IncreaseAmount = 70D}})

        Assert.Equal({"000002", "000003"}, Imported.Select(Function(R) R.EmployeeNumber))
        Assert.Equal(New Constants.RecordStates() {Constants.RecordStates.Modified, Constants.RecordStates.Added}, Imported.Select(Function(R) R.RecordState).ToArray())
        Assert.Equal({1150D, 1050D}, Imported.Select(Function(R) R.NewSalary))
    End Sub

    ''' <summary>
    ''' The approved, post-flagged overtime of each day of the period becomes an overtime of the
    ''' document; a period with no approved day is refused.
    ''' </summary>
    <Fact>
    Public Sub OvertimeSheetIsPostedDayByDay()
        TestData.SeedPayrollSetup(ConnStr)
        Call New TK(ConnStr).PopulateDailySheetByEmployeeNumber(C, P, "000002", TestData.Month, TestData.Month)
        TestData.Add(ConnStr, New OvertimeType With {.ClusterCode = C, .PropertyCode = P, .OTTypeCode = "N", .OTTypeName = "Normal", .OTRate = 1.5D},
                     New OvertimeSetup With {.ClusterCode = C, .PropertyCode = P})
        Using Cxt As New BayanEntities(ConnStr)
            Cxt.Set(Of UserProperty)().Single().UserFlags = "000001"
            Cxt.Set(Of TKShift)().Single().OTRateHours = 8D
            For Each SheetDay In {#1/16/2024#, #1/17/2024#}
                With Cxt.TKDailySheets.Single(Function(S) S.TKDate = SheetDay)
                    .Approved = True : .Posted = True : .ApprovedHours = 10D : .TKDStatusCode = "A" : .OTTypeCode = "N" : .OTHours = 2D
                End With
            Next
            Cxt.SaveChanges()
        End Using
        Dim Employees As New List(Of String) From {"000002"}

        Assert.Throws(Of TherearenotapprovedrecordsinthisperiodException)(Sub() HR().PostOvertimeSheetDayByDay(C, P, TestData.Month, #1/20/2024#, #1/21/2024#, "OT1", Employees, 1, True))
        HR().PostOvertimeSheetDayByDay(C, P, TestData.Month, #1/1/2024#, #1/31/2024#, "OT1", Employees, 1, True)

        Using Cxt As New BayanEntities(ConnStr)
            Dim Overtimes = Cxt.Set(Of Overtime)().OrderBy(Function(O) O.OTDate).ToList()
            Assert.Equal({#1/16/2024#, #1/17/2024#}, Overtimes.Select(Function(O) O.OTDate))
            Assert.All(Overtimes, Sub(O) Assert.Equal({"OT1", "N"}, {O.DocumentNumber, O.OTTypeCode}))
        End Using
    End Sub

    ''' <summary>
    ''' An age rule gives an event to the employee who reaches the age within its days, with none for
    ''' the employee who doesn't; processing again adds no second event.
    ''' </summary>
    <Fact>
    Public Sub EventsOfTheAgeRulesAreProcessed()
        SeedAgeRule()

        HR().ProcessEvents(C, P)
        HR().ProcessEvents(C, P)

        Using Cxt As New BayanEntities(ConnStr)
            Dim Stored = Cxt.Set(Of [Event])().Single()
            Assert.Equal({"000002", "1"}, {Stored.EmployeeNumber, CStr(Stored.EventTypeID)})
            Assert.True(Stored.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' When the age moves from one employee to the other, the next run stores the other's event
    ''' under a number of its own, keeps it, and disables the first event with its notification.
    ''' </summary>
    <Fact>
    Public Sub AgeEventMovedToAnotherEmployeeIsStoredAndTheOldOneDisabled()
        SeedAgeRule()
        HR().ProcessEvents(C, P)
        SetBirthDate("000002", Date.Today.AddDays(-2).AddYears(-60))
        SetBirthDate("000003", Date.Today.AddDays(2).AddYears(-60))

        HR().ProcessEvents(C, P)

        Using Cxt As New BayanEntities(ConnStr)
            Dim Stored = Cxt.Set(Of [Event])().OrderBy(Function(E) E.EventID).ToList()
            Assert.Equal({"000002", "000003"}, Stored.Select(Function(E) E.EmployeeNumber))
            Assert.Equal({False, True}, Stored.Select(Function(E) E.Enabled))
            Assert.Equal(New Constants.NotificationStates() {Constants.NotificationStates.Closed, Constants.NotificationStates.Pending},
                         Stored.Select(Function(E) CType(E.EmployeeNotifications.Single().NotificationStateID, Constants.NotificationStates)).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' With a reminder every day, the employee reaching the age in two days is notified today,
    ''' tomorrow and on the day itself.
    ''' </summary>
    <Fact>
    Public Sub EveryReminderOfAnEventIsKept()
        SeedAgeRule()
        Using Cxt As New BayanEntities(ConnStr)
            Cxt.Set(Of EventType)().Single().ReminderInterval = 1
            Cxt.SaveChanges()
        End Using

        HR().ProcessEvents(C, P)

        Using Cxt As New BayanEntities(ConnStr)
            Assert.Equal({Date.Today, Date.Today.AddDays(1), Date.Today.AddDays(2)},
                         Cxt.Set(Of [Event])().Single().EmployeeNotifications.Select(Function(N) N.StartDate).OrderBy(Function(D) D))
        End Using
    End Sub

    ''' <summary>
    ''' An age rule (60, within 10 days) that notifies the event's employee, a second employee, and
    ''' 000002 reaching the age in two days.
    ''' </summary>
    Private Sub SeedAgeRule()
        TestData.SeedEmployee(ConnStr, "000003")
        TestData.Add(ConnStr, New EventCategory With {.ClusterCode = C, .EventCategoryID = Constants.EventCategories.Age, .EventCategoryName = "Age"},
                     New EventType With {.ClusterCode = C, .PropertyCode = P, .EventTypeID = 1, .EventCategoryID = Constants.EventCategories.Age},
                     New EventRule With {.ClusterCode = C, .PropertyCode = P, .EventCategoryID = Constants.EventCategories.Age, .RuleID = 1, .RuleNumber = 1, .Age = 60, .EventDays = 10, .EventTypeIdentifier = 1},
                     New EventRuleNotification With {.ClusterCode = C, .PropertyCode = P, .EventCategoryID = Constants.EventCategories.Age, .RuleID = 1, .NotificationID = 1, .NotificationNumber = 1, .RecipientPropertyCode = P, .IsEmployee = True})
        SetBirthDate("000002", Date.Today.AddDays(2).AddYears(-60))
    End Sub

    Private Sub SetBirthDate(EmployeeNumber As String, BirthDate As Date)
        Using Cxt As New BayanEntities(ConnStr)
            Cxt.Set(Of Employee)().Single(Function(E) E.EmployeeNumber = EmployeeNumber).BirthDate = BirthDate
            Cxt.SaveChanges()
        End Using
    End Sub

    ''' <summary>
    ''' An overtime of the HR sheet is added, changed and deleted; a second one of the same day and
    ''' document is refused.
    ''' </summary>
    <Fact>
    Public Sub OvertimeIsInsertedUpdatedAndDeleted()
        TestData.SeedPayrollSetup(ConnStr)
        TestData.Add(ConnStr, New OvertimeType With {.ClusterCode = C, .PropertyCode = P, .OTTypeCode = "N", .OTTypeName = "Normal", .OTRate = 1.5D},
                     New OvertimeSetup With {.ClusterCode = C, .PropertyCode = P},
                     New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "OT", .VacationTypeName = "Overtime"})
        Using Cxt As New BayanEntities(ConnStr)
            Cxt.Set(Of TKShift)().Single().OTRateHours = 8D
            Cxt.Set(Of AttendanceSetup)().Single().OvertimeVacationTypeCode = "OT"
            Cxt.SaveChanges()
        End Using

        HR().InsertOvertime(C, P, TestData.Month, #1/16/2024#, "OT1", "000002", "N", 1.5D, 2D, False, 1, True)
        Assert.Throws(Of DuplicateKeyException)(Sub() HR().InsertOvertime(C, P, TestData.Month, #1/16/2024#, "OT1", "000002", "N", 1.5D, 3D, False, 1, True))
        HR().UpdateOvertime(C, P, TestData.Month, #1/16/2024#, "OT1", "000002", "000002", "N", 1.5D, 4D, False, 1, True)
        Using Cxt As New BayanEntities(ConnStr)
            Assert.Equal(4D, Cxt.Set(Of Overtime)().Single().OTHours)
        End Using

        HR().DeleteOvertime(C, P, #1/16/2024#, "OT1", "000002", 1, True)
        Using Cxt As New BayanEntities(ConnStr)
            Assert.Empty(Cxt.Set(Of Overtime)())
        End Using
    End Sub

    ''' <summary>
    ''' The prepayments still out are listed for the return from vacation, and the return date closes
    ''' one; an unknown prepayment is refused.
    ''' </summary>
    <Fact>
    Public Sub ReturnFromVacationClosesThePrepayment()
        TestData.Add(ConnStr, New EmployeePrepayment With {.ClusterCode = C, .PropertyCode = P, .PrepaymentID = 1, .EmployeeNumber = "000002", .PayMonth = TestData.Month,
                                                           .VacationStartDate = #1/10/2024#, .VacationEndDate = #1/20/2024#, .ExpectedReturnDate = #1/21/2024#, .PrepaymentAmount = 500D, .WFRequestID = 7, .SuspensionID = 3})

        Assert.Equal(500D, HR().GetEmployeePrepaymentsViewForReturnFromVacation(C, P, "000002").Single().PrepaymentAmount)
        Assert.Throws(Of EntityNotExistException)(Sub() HR().UpdateEmployeePrepaymentActualReturnDate(C, P, 9, #1/22/2024#, 1))
        HR().UpdateEmployeePrepaymentActualReturnDate(C, P, 1, #1/22/2024#, 1)

        Assert.Empty(HR().GetEmployeePrepaymentsViewForReturnFromVacation(C, P, "000002"))
    End Sub

    ''' <summary>
    ''' A vacation is moved to other dates (deleted and added again); a
    ''' start in a closed month is refused. The prepayment vacation of the same form changes its end.
    ''' </summary>
    <Fact>
    Public Sub VacationsAreUpdated()
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "SK", .VacationTypeName = "Sick"},
                     New EmployeeVacation With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .VacationTypeCode = "SK", .AdjustmentFlag = "N",
                                                .StartDate = #1/10/2024#, .EndDate = #1/11/2024#, .VacationDays = -2D},
                     New EmployeeVacation With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .VacationTypeCode = "SK", .AdjustmentFlag = "N",
                                                .StartDate = #1/20/2024#, .EndDate = #1/20/2024#, .VacationDays = -1D, .PrepaymentID = 1})

        HR().UpdateEmployeeVacation(C, P, "000002", "SK", #1/10/2024#, #1/12/2024#, False, False, -3D, "Flu", "N", #1/10/2024#, #1/11/2024#, 1, True)
        Assert.Throws(Of VacationStartDateInClosedMonthException)(Sub() HR().UpdateEmployeeVacation(C, P, "000002", "SK", #12/28/2023#, #12/29/2023#, False, False, -2D, "Flu", "N", #1/10/2024#, #1/12/2024#, 1, True))
        HR().UpdateEmployeePrepaymentVacation(C, P, "000002", "SK", #1/20/2024#, #1/21/2024#, -2D, "Trip", 1, 1, True)

        Using Cxt As New BayanEntities(ConnStr)
            Dim Vacations = Cxt.EmployeeVacations.OrderBy(Function(V) V.StartDate).ToList()
            Assert.Equal({#1/12/2024#, #1/21/2024#}, Vacations.Select(Function(V) V.EndDate))
            Assert.Equal({"Flu", "Trip"}, Vacations.Select(Function(V) V.VacationDescription))
        End Using
    End Sub

    ''' <summary>
    ''' A dependant's document is changed through its view and deleted by its keys; deleting it
    ''' again is refused.
    ''' </summary>
    <Fact>
    Public Sub DependantDocumentIsUpdatedAndDeletedByItsKeys()
        TestData.Add(ConnStr, New OfficialDocumentType With {.ClusterCode = C, .PropertyCode = P, .DocumentTypeCode = 1, .DocumentTypeName = "Passport", .DocumentNumberRequired = False, .ExpiryDateRequired = False},
                     New EmployeeDependant With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .DependantNumber = 1, .DependantTypeCode = "S", .DependantName = "Lina", .BirthDate = #2/2/2015#},
                     New EmployeeDependantOfficialDocument With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .DependantNumber = 1, .DocumentTypeCode = 1, .DocumentNumber = "A1"})

        HR().UpdateEmployeeDependantOfficialDocument(C, P, "000002", 1, New Views.HR.EmployeeProfile.OfficialDocument With {.DocumentTypeCode = 1, .DocumentNumber = "B2",
                                                     .AttachmentsView = New List(Of Views.HR.EmployeeProfile.OfficialDocumentAttachment)}, "1", True)
        Using Cxt As New BayanEntities(ConnStr)
            Assert.Equal("B2", Cxt.Set(Of EmployeeDependantOfficialDocument)().Single().DocumentNumber)
        End Using

        HR().DeleteEmployeeDependantOfficialDocument(C, P, "000002", 1, 1, True)
        Assert.Throws(Of EntityNotExistException)(Sub() HR().DeleteEmployeeDependantOfficialDocument(C, P, "000002", 1, 1, True))
    End Sub

    ''' <summary>
    ''' The next number of a type, the movement types the user may use (those the setup turns off
    ''' left out), and the property's non-recurring cash allowances.
    ''' </summary>
    <Fact>
    Public Sub NumbersMovementTypesAndAllowancesAreLookedUp()
        TestData.SeedPayrollSetup(ConnStr)
        TestData.Add(ConnStr, New MovementType With {.ClusterCode = C, .MovementTypeID = 2, .MovementTypeName = "Unit", .Used = True},
                     New MovementType With {.ClusterCode = C, .MovementTypeID = 9, .MovementTypeName = "Bonus salary", .Used = True},
                     New MovementType With {.ClusterCode = C, .MovementTypeID = 3, .MovementTypeName = "Grade", .Used = False},
                     New Allowance With {.ClusterCode = C, .PropertyCode = P, .AllowanceCode = "BN", .AllowanceName = "Bonus", .Recurring = False},
                     New Allowance With {.ClusterCode = C, .PropertyCode = P, .AllowanceCode = "FD", .AllowanceName = "Food", .Recurring = False, .Inkind = True})

        Assert.Equal("000003", HR().GetNextEmployeeNumberByEmployeeTypeCode(C, P, "E"))
        Assert.Equal({2}, HR().GetUsedMovementTypesByLoginEmployeeNumber(C, P, P, "000002", "000002").Select(Function(T) T.MovementTypeID))
        Assert.Equal({"BN"}, PR().GetNonRecurringAllowances(C, P, Constants.AllowanceTypes.Cash).Select(Function(A) A.AllowanceCode))
        Assert.Equal({"FD"}, PR().GetNonRecurringAllowances(C, P, Constants.AllowanceTypes.Inkind).Select(Function(A) A.AllowanceCode))
    End Sub

    ''' <summary>
    ''' A payroll counts as one of a closed month when its month's setup names a closed month, as
    ''' PR decides, by the employee's keys and, for the settings service, by the employee.
    ''' </summary>
    <Fact>
    Public Sub ClosedMonthPayrollIsTheOneOfAMonthWhoseSetupNamesAClosedMonth()
        TestData.Add(ConnStr, New MonthlyPayroll With {.ClusterCode = C, .PropertyCode = P, .PayMonth = TestData.Month, .EmployeeNumber = "000002", .UnitID = 1, .PayrollUnitID = 1, .EmployeeTypeCode = "E", .CurrencyCode = "USD"})
        Using Cxt As New BayanEntities(ConnStr)
            Cxt.Set(Of PayrollMonth)().Single().Posted = True
            Cxt.SaveChanges()
        End Using
        Assert.False(PR().EmployeeHasMonthlyPayrollInClosedMonth(C, P, "000002"))
        Assert.False(ST().EmployeeHasMonthlyPayrollInClosedMonth(New HR(ConnStr).GetEmployee(C, P, "000002")))

        Using Cxt As New BayanEntities(ConnStr)
            Cxt.Set(Of MainSetup)().Single().ClosedMonthName = "12/2023"
            Cxt.SaveChanges()
        End Using
        Assert.True(PR().EmployeeHasMonthlyPayrollInClosedMonth(C, P, "000002"))
        Assert.True(ST().EmployeeHasMonthlyPayrollInClosedMonth(New HR(ConnStr).GetEmployee(C, P, "000002")))
    End Sub

    ''' <summary>
    ''' The settings service answers with the bodies of HR, PR and TK: branches, roles, shifts,
    ''' income tax slices and exemptions, and the user's employee types with their names.
    ''' </summary>
    <Fact>
    Public Sub SettingsGettersAnswerWithTheBodiesOfTheLine()
        TestData.SeedPayrollSetup(ConnStr)
        TestData.SeedIncomeTax(ConnStr)
        TestData.Add(ConnStr, New Bank With {.ClusterCode = C, .PropertyCode = P, .BankCode = "B1", .BankName = "Bank"},
                     New BankBranch With {.ClusterCode = C, .PropertyCode = P, .BankCode = "B1", .BankBranchCode = "BR1", .BankBranchName = "Main"},
                     New Role With {.ClusterCode = C, .PropertyCode = P, .RoleID = 1, .RoleName = "Manager", .Active = True},
                     New IncomeTaxExemptionType With {.ClusterCode = C, .ExemptionTypeID = 1, .ExemptionTypeName = "Family"})

        Assert.Equal({"BR1"}, ST().GetBankBranchs(C, P).Select(Function(B) B.BankBranchCode))
        Assert.Equal({1}, ST().GetRolesByClusterCode(C).Select(Function(R) R.RoleID))
        Assert.Equal({"S1"}, ST().GetShifts(C, P).Select(Function(S) S.ShiftCode))
        Assert.Equal({1, 2}, ST().GetIncomeTaxSlices(C, P).Select(Function(S) S.SliceNumber).OrderBy(Function(N) N))
        Assert.Equal({1}, ST().GetIncomeTaxExemptionTypes(C).Select(Function(T) T.ExemptionTypeID))
        Assert.Empty(ST().GetIncomeTaxSalaryExemptions(C, P))
        Assert.Empty(ST().GetIncomeTaxPersonalExemptions(C, P))
        Dim Types = ST().GetUserEmployeeTypes(C, P, 1).Single()
        Assert.Equal({"E", "Staff"}, {Types.EmployeeTypeCode, Types.EmployeeTypeName})
        Assert.True(Types.CanModifySalaries)
    End Sub

    ''' <summary>
    ''' The settings service prepares an employee's payroll of the month for the sheets, and refuses
    ''' a transaction in a posted month as HR does.
    ''' </summary>
    <Fact>
    Public Sub SettingsPreparesThePayrollForSheetsAndChecksTheMonth()
        TestData.SeedPayrollSetup(ConnStr)
        ST().ValidatePayrollMonthTransaction(C, P, TestData.Month, "000002")
        ST().PrepareEmployeeMonthlyPayrollForSheets(C, P, TestData.Month, "000002", True)
        Using Cxt As New BayanEntities(ConnStr)
            Assert.Equal("000002", Cxt.Set(Of MonthlyPayroll)().Single().EmployeeNumber)
            Cxt.Set(Of PayrollMonth)().Single().Posted = True
            Cxt.SaveChanges()
        End Using

        Assert.Throws(Of TransactionInClosedMonthException)(Sub() ST().ValidatePayrollMonthTransaction(C, P, TestData.Month, "000002"))
    End Sub

    ''' <summary>
    ''' A swipe record is deleted through the contract's form without Commit; a door record is refused.
    ''' </summary>
    <Fact>
    Public Sub AttendanceRecordIsDeleted()
        TestData.Add(ConnStr, New TKTransType With {.ClusterCode = C, .TransTypeCode = "A", .TransTypeName = "Attendance"},
                     New TKTransType With {.ClusterCode = C, .TransTypeCode = "C", .TransTypeName = "Door"},
                     New TKRecord With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .TransTypeCode = "A", .StartDate = #1/16/2024 8:00:00 AM#},
                     New TKRecord With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .TransTypeCode = "C", .StartDate = #1/16/2024 9:00:00 AM#})
        Dim Timekeeping As ITK = New TK(ConnStr)

        Timekeeping.DeleteTKAttendanceRecord(C, P, "000002", "A", #1/16/2024 8:00:00 AM#)
        Assert.Throws(Of TK.TKRecordCantDeleteAccessDoors)(Sub() DirectCast(New TK(ConnStr), ITK).DeleteTKAttendanceRecord(C, P, "000002", "C", #1/16/2024 9:00:00 AM#, True))

        Using Cxt As New BayanEntities(ConnStr)
            Assert.Equal({"C"}, Cxt.Set(Of TKRecord)().Select(Function(R) R.TransTypeCode))
        End Using
    End Sub

End Class
