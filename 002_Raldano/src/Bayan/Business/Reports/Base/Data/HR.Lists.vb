Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports

Partial Public MustInherit Class BayanReportBase

    ''' <summary>
    ''' A payroll's full-time equivalent: the days paid over the month's working days (a full
    ''' month when the month has none).
    ''' </summary>
    Protected Shared Function PayrollFTE(P As Entities.MonthlyPayroll) As Decimal
        ' A WorkingDays of Nothing is treated as 0, and both give a full month of 1.
        Dim Working = If(P.WorkingDays, 0D)
        If Working = 0 Then Return 1D
        ' A PaidDays of Nothing counts as a full month: Working / Working = 1. For example, 11
        ' paid of 22 working gives 0.5, and 20 of 30 gives 0.6667 after rounding to four places.
        Return Math.Round(If(P.PaidDays, Working) / Working, 4)
    End Function

    ''' <summary>The employee row of T for a payroll line, Nothing when the employee is not on file.</summary>
    Protected Function PayrollEmployeeRow(Of T As {EmployeeView, New})(P As Entities.MonthlyPayroll, Employees As List(Of Entities.Employee)) As T
        ' The first employee with the payroll's number is used. Returning Nothing lets callers
        ' skip payroll lines of employees outside their list.
        Dim E = Employees.FirstOrDefault(Function(X) X.EmployeeNumber = P.EmployeeNumber)
        If E Is Nothing Then Return Nothing
        Dim Row = NewEmployeeRow(Of T)(E)
        ' The payroll's unit overrides the employee's unless the payroll's unit is Nothing. Grade,
        ' occupation, type and currency are always taken from the payroll line, even when it holds
        ' Nothing.
        Row.UnitID = If(P.UnitID, Row.UnitID)
        Row.GradeCode = P.GradeCode
        Row.OccupationCode = P.OccupationCode
        Row.EmployeeTypeCode = P.EmployeeTypeCode
        Row.CurrencyCode = P.CurrencyCode
        Return Row
    End Function

End Class

Partial Public Class TurnOverReport

    ''' <summary>
    ''' The turnover of the pay month per unit: the head counts of the previous and this pay month,
    ''' the budgeted head count of the year, hires (started in the month), terminations (voluntary
    ''' and not), unit movements in and out; Turn is the terminations over the average head count
    ''' in percent.
    ''' </summary>
    Private Function GetTurnOverDS() As List(Of TurnOverForMonthView)
        ' When the pay month has no record, the range spans Date.MinValue to Date.MaxValue. Hires,
        ' terminations and movements are then counted over all dates.
        Dim Month = DataContext.Set(Of Entities.PayrollMonth)().FirstOrDefault(Function(M) M.ClusterCode = ClusterCode And M.PropertyCode = PropertyCode And M.PayMonth = PayMonth)
        Dim FirstDay = If(Month Is Nothing, Date.MinValue, Month.StartDate)
        Dim LastDay = If(Month Is Nothing, Date.MaxValue, Month.EndDate)
        Dim Current = PayMonthPayrolls(PayMonth)
        Dim Previous = PayMonthPayrolls(GetPreviousPayMonth())
        ' The budget year comes from the last four characters of PayMonth; a PayMonth ending in
        ' 2024 reads budgets of 2024. CInt throws when those characters are not a number.
        Dim YearNumber = CInt(Right(PayMonth, 4))
        Dim Budgets = DataContext.Set(Of Entities.Budget)().Where(Function(B) B.ClusterCode = ClusterCode And B.PropertyCode = PropertyCode And B.BudgetYear = YearNumber).ToList()
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        ' Reverted terminations are left out. Both ends of the date range are inclusive, and only
        ' employees in the filter are counted.
        Dim Terminations = DataContext.Set(Of Entities.CareerTermination)().
            Where(Function(T) T.ClusterCode = ClusterCode And T.PropertyCode = PropertyCode And Not T.Reverted And T.MovementDate >= FirstDay And T.MovementDate <= LastDay And Numbers.Contains(T.EmployeeNumber)).ToList()
        ' Only movement IDs are kept; their unit changes are then read by ID from
        ' EmployeeMovementUnit.
        Dim Movements = DataContext.Set(Of Entities.EmployeeMovement)().
            Where(Function(M) M.ClusterCode = ClusterCode And M.PropertyCode = PropertyCode And M.MovementDate >= FirstDay And M.MovementDate <= LastDay And Numbers.Contains(M.EmployeeNumber)).
            Select(Function(M) M.MovementID).ToList()
        Dim UnitMoves = DataContext.Set(Of Entities.EmployeeMovementUnit)().Where(Function(U) U.ClusterCode = ClusterCode And Movements.Contains(U.MovementID)).ToList()
        ' A unit of Nothing becomes 0, so employees and payroll lines without a unit share one row
        ' with UnitID 0. A unit that appears only in the payrolls of either month still gets a
        ' row.
        Dim UnitIDs = Employees.Select(Function(E) If(E.UnitID, 0)).Union(Current.Select(Function(P) If(P.UnitID, 0))).Union(Previous.Select(Function(P) If(P.UnitID, 0))).Distinct().ToList()
        Dim Rows As New List(Of TurnOverForMonthView)
        For Each U In UnitIDs
            Dim UnitID = U
            Dim Sample = Employees.FirstOrDefault(Function(E) If(E.UnitID, 0) = UnitID)
            ' A unit with at least one employee gets its base columns from the first employee
            ' found there. A unit seen only in payrolls gets a bare row with just the cluster,
            ' property and unit.
            Dim Row = If(Sample Is Nothing, New TurnOverForMonthView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .UnitID = UnitID}, NewEmployeeRow(Of TurnOverForMonthView)(Sample))
            ' The row stands for the whole unit, so the sample's employee number is cleared.
            Row.EmployeeNumber = Nothing
            Dim UnitEmployees = Employees.Where(Function(E) If(E.UnitID, 0) = UnitID).Select(Function(E) E.EmployeeNumber).ToList()
            ' Head counts count payroll lines by the payroll's own unit, while hires and
            ' terminations below go by the employee's current unit.
            Row.PrevMonthHeadCount = Previous.Where(Function(P) If(P.UnitID, 0) = UnitID).Count()
            Row.CurrentMonthHeadCount = Current.Where(Function(P) If(P.UnitID, 0) = UnitID).Count()
            Row.BudgetHeadCount = Budgets.Where(Function(B) B.UnitID = UnitID).Sum(Function(B) If(B.MaxCount, 0))
            Row.Hires = Employees.Where(Function(E) If(E.UnitID, 0) = UnitID And E.StartDate >= FirstDay And E.StartDate <= LastDay).Count()
            ' Terminations are counted under the unit the employee is in now.
            Dim UnitTerminations = Terminations.Where(Function(T) UnitEmployees.Contains(T.EmployeeNumber)).ToList()
            Row.Termination = UnitTerminations.Count
            Row.VolTermination = UnitTerminations.Where(Function(T) T.Voluntary).Count()
            Row.InVolTermination = UnitTerminations.Where(Function(T) Not T.Voluntary).Count()
            Row.InVol = Row.InVolTermination
            ' The transfer counts are taken among the terminations, so one termination can count
            ' both as voluntary and as a transfer.
            Row.InTransfare = UnitTerminations.Where(Function(T) T.InternalRelocation).Count()
            Row.OutTransfare = UnitTerminations.Where(Function(T) T.ExternalRelocation).Count()
            ' A movement counts only when its old and new units differ; a move within the same
            ' unit counts neither in nor out.
            Row.InMovement = UnitMoves.Where(Function(M) M.NewUnitID = UnitID And M.OldUnitID <> UnitID).Count()
            Row.OutMovement = UnitMoves.Where(Function(M) M.OldUnitID = UnitID And M.NewUnitID <> UnitID).Count()
            ' For example, a previous count of 40 and a current count of 60 give an average of 50.
            ' Three terminations then give a Turn of 6.00, and an average of 0 gives a Turn of 0.
            Dim Average = (Row.PrevMonthHeadCount.Value + Row.CurrentMonthHeadCount.Value) / 2D
            Row.Turn = If(Average = 0, 0D, Math.Round(Row.Termination.Value / Average * 100D, 2))
            ' Index is the current head count against the budget in percent: 45 of 50 gives 90.00.
            ' A budget of 0 gives 0.
            Row.Index = If(Row.BudgetHeadCount.Value = 0, 0D, Math.Round(Row.CurrentMonthHeadCount.Value / Row.BudgetHeadCount.Value * 100D, 2))
            Rows.Add(Row)
        Next
        ' The rows are per unit and carry no employee, so only the unit levels are filled.
        Dim HelperClass = GetEmployeeHelperClass(Rows)
        ' The flag is set before Execute, which runs the helper over Rows; the rows are returned
        ' after it.
        HelperClass.ApplyThreeLevelView = True
        HelperClass.Execute()
        Return Rows
    End Function

End Class

Partial Public Class FTEByGradeReport

    ''' <summary>The pay month's full-time equivalents of the filter's employees, one row per employee with its grade.</summary>
    Private Function GetFTEByGradeDS() As List(Of FTEByGradeView)
        ' One row is made per payroll line of the pay month, not per employee. Lines of employees
        ' outside the filter get Nothing from PayrollEmployeeRow and are skipped.
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Grades = DataContext.Set(Of Entities.Grade)().Where(Function(G) G.ClusterCode = ClusterCode And G.PropertyCode = PropertyCode).ToList()
        Dim Rows As New List(Of FTEByGradeView)
        For Each P In PayMonthPayrolls(PayMonth)
            Dim Row = PayrollEmployeeRow(Of FTEByGradeView)(P, Employees)
            If Row Is Nothing Then Continue For
            Dim Code = P.GradeCode
            Dim Grade = Grades.FirstOrDefault(Function(G) G.GradeCode = Code)
            ' The grade comes from the payroll line. A grade code with no record shows the code
            ' itself.
            Row.GradeName = If(Grade Is Nothing, Code, If(DisplayAlternateNames, Grade.GradeNameAlternate, Grade.GradeName))
            Row.Amount = PayrollFTE(P)
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public Class FTEByHourReport

    ''' <summary>One employee's timekeeping of a pay month, as the FTE reports join it to the payrolls.</summary>
    Public Class FTEByHourRow
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property PayMonth As String
        Public Property PresentDays As Integer
        Public Property ApprovedHours As Integer
        ''' <summary>
        ''' FTEValue holds the approved hours over the scheduled hours, rounded to four places, and
        ''' 0 when nothing was scheduled.
        ''' </summary>
        Public Property FTEValue As Decimal
    End Class

    ''' <summary>
    ''' Per employee and considered pay month, the days present and the hours approved in the
    ''' timekeeping sheet of the month's dates; the FTE value is the approved hours over the
    ''' month's scheduled hours.
    ''' </summary>
    Public Function GetFTEByHourQry() As List(Of FTEByHourRow)
        ' When no months are considered yet, the list is created by pay month before it is read.
        If ConsideredPayrollMonths.Count = 0 Then CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim Months = ConsideredPayrollMonths
        ' Only considered months with a PayrollMonth record give rows; any other considered month
        ' is passed over.
        Dim PayrollMonths = DataContext.Set(Of Entities.PayrollMonth)().Where(Function(M) M.ClusterCode = ClusterCode And M.PropertyCode = PropertyCode And Months.Contains(M.PayMonth)).ToList()
        Dim Numbers = GetFilterView().Select(Function(F) F.EmployeeNumber).Distinct().ToList()
        Dim Rows As New List(Of FTEByHourRow)
        For Each PM In PayrollMonths
            Dim FirstDay = PM.StartDate.Date
            Dim LastDay = PM.EndDate.Date
            ' Sheets are queried once per month, between the month's start and end dates, and only
            ' for the filter's employees.
            Dim Sheets = DataContext.Set(Of Entities.TKDailySheet)().
                Where(Function(S) S.ClusterCode = ClusterCode And S.PropertyCode = PropertyCode And S.TKDate >= FirstDay And S.TKDate <= LastDay And Numbers.Contains(S.EmployeeNumber)).ToList()
            ' One row is made per employee with at least one sheet in the month, so an employee
            ' with no sheets gets no row for that month.
            For Each G In Sheets.GroupBy(Function(S) S.EmployeeNumber)
                Dim Scheduled = G.Sum(Function(S) If(S.ScheduledHours, 0))
                ' ApprovedHours falls back to TKHours, then to 0. For example, sheets scheduled 8
                ' and 8, one approved 8 and one with Nothing approved but TKHours 6, give 14 hours
                ' and an FTE of 0.875. A present day is any sheet with TKHours above 0.
                Dim Approved = G.Sum(Function(S) If(S.ApprovedHours, If(S.TKHours, 0)))
                Rows.Add(New FTEByHourRow With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = G.Key, .PayMonth = PM.PayMonth,
                         .PresentDays = G.Where(Function(S) If(S.TKHours, 0) > 0).Count(), .ApprovedHours = CInt(Math.Round(Approved)),
                         .FTEValue = If(Scheduled = 0, 0D, Math.Round(Approved / Scheduled, 4))})
            Next
        Next
        Return Rows
    End Function

End Class

Partial Public Class LoanStatusReport

    ''' <summary>
    ''' The loans of the filter's employees (only the selected loan types where some are chosen):
    ''' amount, monthly installment, what was paid through payroll and in cash, what remains, and
    ''' the payment of the pay month.
    ''' </summary>
    Private Function GetLoanStatusDS() As List(Of LoanStatusView)
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Types = SelectedLoanTypes
        Dim LoanTypes = DataContext.Set(Of Entities.LoanType)().Where(Function(T) T.ClusterCode = ClusterCode And T.PropertyCode = PropertyCode).ToList()
        ' The first ToList reads the loans from the data store, and the type choice is then
        ' applied in memory. When SelectedLoanTypes is Nothing or empty, loans of every type are
        ' kept.
        Dim Loans = DataContext.Set(Of Entities.Loan)().
            Where(Function(L) L.ClusterCode = ClusterCode And L.PropertyCode = PropertyCode And Numbers.Contains(L.EmployeeNumber)).ToList().
            Where(Function(L) Types Is Nothing OrElse Types.Count = 0 OrElse Types.Contains(L.LoanTypeID)).ToList()
        Dim Ids = Loans.Select(Function(L) L.LoanID).ToList()
        Dim Payments = DataContext.Set(Of Entities.LoanPayment)().Where(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode And Ids.Contains(P.LoanID)).ToList()
        Dim Currencies = DataContext.Set(Of Entities.Currency)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        Dim Rows As New List(Of LoanStatusView)
        For Each L In Loans.OrderBy(Function(X) X.EmployeeNumber).ThenBy(Function(X) X.LoanID)
            Dim Loan = L
            ' First finds a match because the loans were limited to numbers taken from Employees.
            Dim E = Employees.First(Function(X) X.EmployeeNumber = Loan.EmployeeNumber)
            Dim LoanPayments = Payments.Where(Function(P) P.LoanID = Loan.LoanID).ToList()
            Dim LoanType = LoanTypes.FirstOrDefault(Function(T) T.LoanTypeID = Loan.LoanTypeID)
            ' The currency comes from the employee's CurrencyCode, not from the loan.
            Dim Currency = Currencies.FirstOrDefault(Function(C) C.CurrencyCode = E.CurrencyCode)
            ' Payments are split by IsCashPayment into cash payments and payroll payments.
            Dim Cash = LoanPayments.Where(Function(P) P.IsCashPayment).Sum(Function(P) P.PaymentAmount)
            Dim Paid = LoanPayments.Where(Function(P) Not P.IsCashPayment).Sum(Function(P) P.PaymentAmount)
            ' The format has one zero per currency decimal, so 2 decimals gives "#,##0.00". A
            ' missing currency or 0 decimals gives "#,##0.". As an example of the amounts, a loan
            ' of 1000 with 300 paid through payroll and 100 in cash leaves 600. The current month
            ' payment sums both kinds of payment made in PayMonth.
            Rows.Add(New LoanStatusView With {.ClusterCode = L.ClusterCode, .PropertyCode = L.PropertyCode, .EmployeeNumber = L.EmployeeNumber,
                     .EmployeeName = If(DisplayAlternateNames, E.EmployeeFullNameAlternate, E.EmployeeFullName),
                     .CurrencyCode = E.CurrencyCode, .CurrencyName = If(Currency Is Nothing, Nothing, If(DisplayAlternateNames, Currency.CurrencyNameAlternate, Currency.CurrencyName)),
                     .CurrencyFormat = "#,##0." & New String("0"c, If(Currency Is Nothing, 0, Currency.CurrencyDecimals)),
                     .LoanID = L.LoanID, .LoanTypeID = L.LoanTypeID,
                     .LoanTypeName = If(LoanType Is Nothing, Nothing, If(DisplayAlternateNames, LoanType.LoanTypeNameAlternate, LoanType.LoanTypeName)),
                     .LoanStartMonth = L.FirstInstallmentMonth, .LoanAmount = L.LoanAmount, .MonthlyPayment = L.MonthlyInstallmentAmount,
                     .PaidAmount = Paid, .CashPaidAmount = Cash, .RemainingAmount = L.LoanAmount - Paid - Cash,
                     .CurrentMonthPayment = LoanPayments.Where(Function(P) P.PayrollMonth = PayMonth).Sum(Function(P) P.PaymentAmount)})
        Next
        Return Rows
    End Function

End Class

Partial Public Class EmployeeCertificateReprot

    ''' <summary>The certificate's employees: the basic details of each employee of the filter, with the unit's levels.</summary>
    Private Function GetEmployeesCertificateDS() As List(Of Views.BuiltIn.HR.Employee)
        ' The basic details are built from the property's employees, occupations and grades,
        ' together with the filter view.
        Dim Rows = FunctionsModule.GetEmployeeBasicDetails(HR.GetEmployees(ClusterCode, PropertyCode, True), ST.GetOccupations(ClusterCode, PropertyCode),
                                                          ST.GetGrades(ClusterCode, PropertyCode), GetFilterView(True)).ToList()
        ' The three-level unit view is applied to Rows after the details are built, and the same
        ' list is returned.
        FunctionsModule.ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, Rows)
        Return Rows
    End Function

End Class

Partial Public Class EmployeesSubjectToDeductionReport

    ''' <summary>The filter's employees whose pay month payroll carries the report's deduction, with its amount.</summary>
    Private Function GetEmployeesSubjectToDeductionDS() As List(Of EmployeesSubjectToDeductionView)
        ' The deduction code is copied into a local for use in the query lambdas below.
        Dim Code = DeductionCode
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        ' When the deduction has no record, the deduction name is left unset.
        Dim Deduction = DataContext.Set(Of Entities.Deduction)().FirstOrDefault(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode And D.DeductionCode = Code)
        Dim Currencies = DataContext.Set(Of Entities.Currency)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        Dim Lines = DataContext.Set(Of Entities.MonthlyPayrollDeduction)().
            Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode And D.PayMonth = PayMonth And D.DeductionCode = Code And Numbers.Contains(D.EmployeeNumber)).ToList()
        Dim Rows As New List(Of EmployeesSubjectToDeductionView)
        ' Lines are grouped per employee, so an employee with several lines gets one row.
        ' Employees with no line for this deduction get none.
        For Each G In Lines.GroupBy(Function(D) D.EmployeeNumber)
            Dim Number = G.Key
            ' First finds a match because Lines only holds numbers taken from Employees.
            Dim Row = NewEmployeeRow(Of EmployeesSubjectToDeductionView)(Employees.First(Function(E) E.EmployeeNumber = Number))
            ' The currency is looked up from the CurrencyCode the new row carries. An unknown code
            ' leaves the currency name and format unset.
            Dim Currency = Currencies.FirstOrDefault(Function(C) C.CurrencyCode = Row.CurrencyCode)
            If Currency IsNot Nothing Then
                Row.CurrencyName = If(DisplayAlternateNames, Currency.CurrencyNameAlternate, Currency.CurrencyName)
                Row.CurrencyFormat = "#,##0." & New String("0"c, Currency.CurrencyDecimals)
            End If
            Row.DeductionCode = Code
            If Deduction IsNot Nothing Then Row.DeductionName = If(DisplayAlternateNames, Deduction.DeductionNameAlternate, Deduction.DeductionName)
            ' Each line adds its TotalAmount, else its DeductionAmount, else 0. For example, a
            ' line with a total of 50 and a line with no total but a deduction of 20 give 70.
            Row.DeductionAmount = G.Sum(Function(D) If(D.TotalAmount, If(D.DeductionAmount, 0)))
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public Class EmployeesWithNoSocialSecurityDeductionReport

    ''' <summary>
    ''' The pay month's payrolls of the filter's employees that are social security members with a
    ''' social security salary but no social security deduction (no employee share).
    ''' </summary>
    Private Function GetEmployeesWithNoSSDeductionDS() As List(Of EmployeesWithNoDeductionView)
        ' Only social security members are kept, so payroll lines of everyone else find no
        ' employee below and are skipped.
        Dim Employees = GetFilteredEmployeeEntities().Where(Function(E) E.SSMember).ToList()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Shares = DataContext.Set(Of Entities.MonthlyPayrollSSShareDetail)().
            Where(Function(S) S.ClusterCode = ClusterCode And S.PropertyCode = PropertyCode And S.PayMonth = PayMonth And Numbers.Contains(S.EmployeeNumber)).ToList()
        Dim Rows As New List(Of EmployeesWithNoDeductionView)
        For Each P In PayMonthPayrolls(PayMonth)
            Dim Number = P.EmployeeNumber
            ' Any share line with a non-zero employee share excludes the payroll; share lines with
            ' a share of 0 or Nothing count as no deduction.
            If Shares.Any(Function(S) S.EmployeeNumber = Number And If(S.EmployeeShareAmount, 0) <> 0) Then Continue For
            Dim Row = PayrollEmployeeRow(Of EmployeesWithNoDeductionView)(P, Employees)
            If Row Is Nothing Then Continue For
            Row.PayMonth = P.PayMonth
            ' Every row uses the master currency format, whatever the employee's currency.
            Row.CurrencyFormat = MasterCurrencyFormat
            Row.SSDays = If(P.SSDays, 0)
            Row.SSSalary = If(P.SSSalary, 0)
            Row.PaidDays = If(P.PaidDays, 0)
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public Class MedicalInsuranceMemberShipListReport

    ''' <summary>The medical insurance members of the filter, each with every dependant insured with them (spouses and children).</summary>
    Private Function GetMedicalInsuranceMemberShipList() As List(Of MedicalInsuranceMemberShipListView)
        ' Nothing sets no date limit, so every member of the filter is listed.
        Return MedicalInsuranceRows(Nothing)
    End Function

End Class

Partial Public Class MIMemberShipListByMonthReport

    ''' <summary>The medical insurance members of the pay month, each with the dependants insured with them; RecordStatus tells a member who joined in the month ("New").</summary>
    Private Function GetMIMemberShipListByMonth() As List(Of MIMemberShipListByMonthView)
        ' When the pay month has no record, members are not limited by date, and no row is marked
        ' "New".
        Dim Month = DataContext.Set(Of Entities.PayrollMonth)().FirstOrDefault(Function(M) M.ClusterCode = ClusterCode And M.PropertyCode = PropertyCode And M.PayMonth = PayMonth)
        ' CType gives the If a Date? type. Without it, Nothing would be taken as the default Date
        ' rather than as no limit.
        Return MedicalInsuranceRows(If(Month Is Nothing, CType(Nothing, Date?), Month.EndDate)).
            Select(Function(R)
                       ' The base columns come from CopyEmployeeView; the spouse and dependant
                       ' columns are copied by hand below.
                       Dim Row = CopyEmployeeView(Of MIMemberShipListByMonthView)(R)
                       Row.SpouseNumber = R.SpouseNumber : Row.SpouseName = R.SpouseName : Row.SpouseForCount = R.SpouseForCount
                       Row.DependantNumber = R.DependantNumber : Row.DependantName = R.DependantName : Row.ChildForCount = R.ChildForCount
                       ' A member who started on or after the month's start is "New". Since
                       ' members are also limited to those started by the month's end, "New" means
                       ' started within the month.
                       Row.RecordStatus = If(Month IsNot Nothing AndAlso R.StartDate >= Month.StartDate, "New", String.Empty)
                       Return Row
                   End Function).ToList()
    End Function

End Class

Partial Public Class MIMemberShipCertificationReport

    ''' <summary>
    ''' The medical insurance certificate: each member of the filter and each insured dependant, with
    ''' the class, the coverage date and the shares the class sets for that kind of dependant.
    ''' </summary>
    Private Function GetMIMemberShipCertification() As List(Of MIMemberShipCertificationView)
        Dim Employees = GetFilteredEmployeeEntities().Where(Function(E) E.MIMember).ToList()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Classes = DataContext.Set(Of Entities.MIClass)().Where(Function(C) C.ClusterCode = ClusterCode And C.PropertyCode = PropertyCode).ToList()
        Dim ClassShares = DataContext.Set(Of Entities.MIClassDependant)().Where(Function(C) C.ClusterCode = ClusterCode And C.PropertyCode = PropertyCode).ToList()
        Dim Types = DataContext.Set(Of Entities.DependantType)().Where(Function(T) T.ClusterCode = ClusterCode).ToList()
        Dim Genders = DataContext.Set(Of Entities.Gender)().Where(Function(G) G.ClusterCode = ClusterCode).ToList()
        ' Only dependants flagged as MI beneficiaries are read, and only those of the listed
        ' members.
        Dim Dependants = DataContext.Set(Of Entities.EmployeeDependant)().
            Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode And D.MIBeneficiary And Numbers.Contains(D.EmployeeNumber)).ToList()
        Dim Rows As New List(Of MIMemberShipCertificationView)
        For Each E In Employees
            Dim Employee = E
            Dim MIClass = Classes.FirstOrDefault(Function(C) C.MIClassCode = Employee.MIClassCode)
            ' AddRow builds both the member's row and each dependant's row, using this iteration's
            ' Employee and MIClass.
            Dim AddRow = Sub(TypeCode As String, BirthDate As Date, GenderCode As String, MINumber As String, Coverage As Date?)
                             Dim Row = NewEmployeeRow(Of MIMemberShipCertificationView)(Employee)
                             Row.ClassCode = Employee.MIClassCode
                             Row.ClassName = If(MIClass Is Nothing, Nothing, If(DisplayAlternateNames, MIClass.MIClassNameAlternate, MIClass.MIClassName))
                             Row.BirthDate = BirthDate
                             Row.DependantTypeCode = TypeCode
                             Dim DependantType = Types.FirstOrDefault(Function(T) T.DependantTypeCode = TypeCode)
                             If DependantType IsNot Nothing Then Row.DependantTypeName = If(DisplayAlternateNames, DependantType.DependantTypeNameAlternate, DependantType.DependantTypeName)
                             Dim Gender = Genders.FirstOrDefault(Function(G) G.GenderCode = GenderCode)
                             If Gender IsNot Nothing Then Row.GenderName = If(DisplayAlternateNames, Gender.GenderNameAlternate, Gender.GenderName)
                             Row.CoverageDate = Coverage
                             Row.MINumber = MINumber
                             ' The share is matched on the member's class and the dependant code.
                             ' The member's own row passes Nothing, which is compared as an empty
                             ' string, so it takes the class share whose DependantCode is empty.
                             Dim Share = ClassShares.FirstOrDefault(Function(C) C.MIClassCode = Employee.MIClassCode And C.DependantCode = If(TypeCode, String.Empty))
                             If Share IsNot Nothing Then
                                 Row.EmployeeShare = Share.EmployeeShare
                                 Row.EmployerShare = Share.EmployerShare
                                 Row.TotalShare = Share.EmployeeShare + Share.EmployerShare
                             End If
                             Row.CurrencyFormat = MasterCurrencyFormat
                             Rows.Add(Row)
                         End Sub
            ' The member's row comes first: no dependant type, the member's own birth date and
            ' gender, and the start date as the coverage date.
            AddRow(Nothing, E.BirthDate, E.GenderCode, E.MINumber, E.StartDate)
            For Each D In Dependants.Where(Function(X) X.EmployeeNumber = Employee.EmployeeNumber).OrderBy(Function(X) X.DependantNumber)
                Dim DependantType = Types.FirstOrDefault(Function(T) T.DependantTypeCode = D.DependantTypeCode)
                ' A dependant's gender is taken from its dependant type, not from the dependant's
                ' own record. The coverage date is MIBenefitDate, and dependants are listed in
                ' order of dependant number.
                AddRow(D.DependantTypeCode, D.BirthDate, If(DependantType Is Nothing, Nothing, DependantType.GenderCode), D.MINumber, D.MIBenefitDate)
            Next
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public MustInherit Class BayanReportBase

    ''' <summary>
    ''' The medical insurance members of the filter (insured from their start up to the given date
    ''' when one is given), one row per member alone and one per insured dependant: a spouse fills
    ''' the spouse columns, any other dependant the dependant columns; the count columns carry "1"
    ''' for what the row adds.
    ''' </summary>
    Protected Function MedicalInsuranceRows(UpTo As Date?) As List(Of MedicalInsuranceMemberShipListView)
        ' When UpTo is given, only members who started on or before it are kept.
        Dim Employees = GetFilteredEmployeeEntities().Where(Function(E) E.MIMember AndAlso (Not UpTo.HasValue OrElse E.StartDate <= UpTo.Value)).ToList()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Types = DataContext.Set(Of Entities.DependantType)().Where(Function(X) X.ClusterCode = ClusterCode).ToList()
        Dim Dependants = DataContext.Set(Of Entities.EmployeeDependant)().
            Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode And D.MIBeneficiary And Numbers.Contains(D.EmployeeNumber)).ToList()
        Dim Rows As New List(Of MedicalInsuranceMemberShipListView)
        For Each E In Employees
            Dim Employee = E
            Dim Own = Dependants.Where(Function(D) D.EmployeeNumber = Employee.EmployeeNumber).OrderBy(Function(D) D.DependantNumber).ToList()
            ' A member gets a row alone only when they have no insured dependants; otherwise they
            ' appear only on their dependants' rows.
            If Own.Count = 0 Then Rows.Add(NewEmployeeRow(Of MedicalInsuranceMemberShipListView)(E))
            For Each D In Own
                Dim Row = NewEmployeeRow(Of MedicalInsuranceMemberShipListView)(E)
                Dim DependantType = Types.FirstOrDefault(Function(X) X.DependantTypeCode = D.DependantTypeCode)
                ' A dependant is a spouse when its type's relation code is "S", in any case. A
                ' dependant of unknown type fills the dependant columns.
                Dim Spouse = DependantType IsNot Nothing AndAlso String.Equals(DependantType.DependantRelationCode, "S", StringComparison.OrdinalIgnoreCase)
                Dim Name = If(DisplayAlternateNames, D.DependantNameAlternate, D.DependantName)
                If Spouse Then
                    Row.SpouseNumber = D.DependantNumber
                    Row.SpouseName = Name
                    ' The count columns hold "1" on the rows they apply to and are left unset on
                    ' the others.
                    Row.SpouseForCount = "1"
                Else
                    Row.DependantNumber = D.DependantNumber
                    Row.DependantName = Name
                    Row.ChildForCount = "1"
                End If
                Rows.Add(Row)
            Next
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

End Namespace
