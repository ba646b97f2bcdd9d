Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports

Partial Public MustInherit Class BayanReportBase

    ''' <summary>
    ''' Fills the unit and its three levels (top unit, second and third level down the unit's
    ''' chain; a shorter chain repeats its deepest unit) on a unit row.
    ''' </summary>
    Protected Sub FillUnitLevels(Row As AdminUnitThreeLevelView, UnitID As Integer, Units As Dictionary(Of Integer, AdminUnitView))
        ' A unit missing from Units leaves every field of Row as it was, so callers get a row with
        ' no unit code, name or levels, as happens for the unit ID 0 that null payroll units are
        ' mapped to elsewhere when no unit has that key.
        If Not Units.ContainsKey(UnitID) Then Return
        Dim Chain As New List(Of AdminUnitView)
        Dim Unit = Units(UnitID)
        Row.UnitID = UnitID
        Row.UnitCode = Unit.UnitCode
        Row.UnitName = Unit.UnitName
        Row.RecordOrder = If(Unit.RecordOrder.HasValue, Unit.RecordOrder.Value.ToString(), Nothing)
        Row.ParentUnitID = Unit.ParentUnitID
        ' Walks up the parent links, inserting each unit at the front, so Chain(0) ends as the
        ' highest ancestor that Units holds; the walk stops at a unit with no parent or whose
        ' parent is not in Units.
        While Unit IsNot Nothing
            Chain.Insert(0, Unit)
            Unit = If(Unit.ParentUnitID.HasValue AndAlso Units.ContainsKey(Unit.ParentUnitID.Value), Units(Unit.ParentUnitID.Value), Nothing)
        End While
        Dim L1 = Chain(0)
        ' Clamping the index to the last entry repeats the deepest unit: a chain [A, B] gives L1 =
        ' A, L2 = B, L3 = B, while a chain [A, B, C, D] gives A, B, C and ignores D.
        Dim L2 = Chain(Math.Min(1, Chain.Count - 1))
        Dim L3 = Chain(Math.Min(2, Chain.Count - 1))
        Row.Level1UnitCode = L1.UnitCode : Row.Level1UnitName = L1.UnitName : Row.Level1RecordOrder = L1.RecordOrder
        Row.Level2UnitCode = L2.UnitCode : Row.Level2UnitName = L2.UnitName : Row.Level2RecordOrder = L2.RecordOrder
        Row.Level3UnitCode = L3.UnitCode : Row.Level3UnitName = L3.UnitName : Row.Level3RecordOrder = L3.RecordOrder
    End Sub

    ''' <summary>The master currency's amount format.</summary>
    Protected ReadOnly Property MasterCurrencyFormat As String
        Get
            ' The number of zero placeholders after the point is the master currency's decimals,
            ' so two decimals give "#,##0.00"; with no master currency no zero follows the point.
            Return "#,##0." & New String("0"c, If(MasterCurrency Is Nothing, 0, MasterCurrency.CurrencyDecimals))
        End Get
    End Property

    ''' <summary>The payrolls of the pay month for the employees of the filter.</summary>
    Protected Function PayMonthPayrolls(Month As String) As List(Of Entities.MonthlyPayroll)
        ' Employee numbers come from the filter view, so the payrolls below are limited to the
        ' employees the report's filter keeps.
        Dim Numbers = GetFilterView().Select(Function(F) F.EmployeeNumber).Distinct().ToList()
        ' The database query keeps only the given month, cluster and property; sorting by employee
        ' number is done in memory after ToList, so callers that take the first payroll per
        ' employee depend on this order.
        Return DataContext.Set(Of Entities.MonthlyPayroll)().
            Where(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode And P.PayMonth = Month And Numbers.Contains(P.EmployeeNumber)).
            ToList().OrderBy(Function(P) P.EmployeeNumber).ToList()
    End Function

    ''' <summary>The employee row for a payroll of another month, when the employee is still on file.</summary>
    Protected Function EmployeeOf(Number As String) As Entities.Employee
        ' Returns Nothing when no employee with that number exists in the report's cluster and
        ' property, which callers use to drop a row or leave its names empty.
        Return DataContext.Set(Of Entities.Employee)().FirstOrDefault(Function(E) E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode And E.EmployeeNumber = Number)
    End Function

End Class

Partial Public Class BasicSalaryVarianceReport

    ''' <summary>
    ''' The basic salary variance between the previous pay month and the pay month: per employee
    ''' paid in either month whose basic salary differs, both salaries and the difference; Type
    ''' tells a new hire ("New"), a leaver ("Terminated"), an increase or a decrease.
    ''' </summary>
    Private Function GetBasicSalaryVarianceDS() As List(Of BasicSalaryVarianceView)
        ' The filter covers the payrolls of both months, so a leaver paid only in the previous month stays in.
        If ConsideredPayrollMonths.Count = 0 Then ConsideredPayrollMonths.AddRange({GetPreviousPayMonth(), PayMonth})
        ' Both months are read with the same filter, so an employee is compared only if the filter
        ' keeps them.
        Dim Current = PayMonthPayrolls(PayMonth)
        Dim Previous = PayMonthPayrolls(GetPreviousPayMonth())
        ' The union gives every employee paid in either month, so new hires appear only in Current
        ' and leavers only in Previous.
        Dim Numbers = Current.Select(Function(P) P.EmployeeNumber).Union(Previous.Select(Function(P) P.EmployeeNumber)).Distinct().ToList()
        Dim Rows As New List(Of BasicSalaryVarianceView)
        For Each Number In Numbers
            Dim N = Number
            ' Only the first payroll of the month is compared when an employee has several.
            Dim Now_ = Current.FirstOrDefault(Function(P) P.EmployeeNumber = N)
            Dim Before = Previous.FirstOrDefault(Function(P) P.EmployeeNumber = N)
            ' A missing payroll and a null basic salary both count as 0, so a new hire earning
            ' 3000 gives a difference of 3000 against a previous 0.
            Dim NowSalary = If(Now_ Is Nothing, 0D, If(Now_.BasicSalary, 0D))
            Dim BeforeSalary = If(Before Is Nothing, 0D, If(Before.BasicSalary, 0D))
            ' Rows are only for changed salaries; an employee paid the same in both months, or
            ' with 0 in both, is left out.
            If NowSalary = BeforeSalary Then Continue For
            Dim E = EmployeeOf(N)
            ' An employee no longer on file is dropped even when the salary changed, because the
            ' row is built from the employee record.
            If E Is Nothing Then Continue For
            Dim Row = NewEmployeeRow(Of BasicSalaryVarianceView)(E)
            Row.PreviousMonthBasicSalary = BeforeSalary
            Row.CurrentMonthBasicSalary = NowSalary
            Row.SalaryDifference = NowSalary - BeforeSalary
            Row.MasterCurrencyForamt = MasterCurrencyFormat
            ' The type depends first on which payroll is missing, then on the sign: before 2000
            ' and now 1800 gives "Decrease" with a difference of -200, and a previous payroll with
            ' a null salary followed by 1500 gives "Increase", not "New".
            Row.Type = If(Before Is Nothing, "New", If(Now_ Is Nothing, "Terminated", If(NowSalary > BeforeSalary, "Increase", "Decrease")))
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public Class BudgetReport

    ''' <summary>
    ''' The annual budget discrepancies of the pay month's year: per budget line (unit and
    ''' occupation) each employee paid in the pay month, with the line's head count, its maximum
    ''' count and pay range, and how far the employee's basic salary falls outside that range.
    ''' </summary>
    Private Function GetAnnualBudgetDiscrepancy() As List(Of AnuualBudgetDiscrepancyView)
        ' The pay month text ends in its four-digit year, the "MM/yyyy" shape that
        ' GetHeadCountByMonthReport also builds.
        Dim Year = CInt(Right(PayMonth, 4))
        Dim Budgets = DataContext.Set(Of Entities.Budget)().Where(Function(B) B.ClusterCode = ClusterCode And B.PropertyCode = PropertyCode And B.BudgetYear = Year).ToList()
        Dim Units = Helper.GetThreeLevelAdminUnits(DataContext, ClusterCode, PropertyCode, DisplayAlternateNames)
        Dim Occupations = DataContext.Set(Of Entities.Occupation)().Where(Function(O) O.ClusterCode = ClusterCode And O.PropertyCode = PropertyCode).ToList()
        Dim Numbers = GetFilterView().Select(Function(F) F.EmployeeNumber).ToList()
        ' Only payroll rows of MonthlyPayRollList whose employee the filter view keeps are matched
        ' to budget lines.
        Dim Payrolls = MonthlyPayRollList.Where(Function(P) Numbers.Contains(P.EmployeeNumber)).ToList()
        Dim Rows As New List(Of AnuualBudgetDiscrepancyView)
        For Each B In Budgets
            Dim Budget = B
            ' A payroll belongs to a budget line only when both its unit and its occupation match;
            ' payrolls matching no line never appear in the report.
            Dim Paid = Payrolls.Where(Function(P) P.UnitID = Budget.UnitID And P.OccupationCode = Budget.OccupationCode).ToList()
            Dim Occupation = Occupations.FirstOrDefault(Function(O) O.OccupationCode = Budget.OccupationCode)
            ' Line builds a fresh row carrying the budget line's shared values on every call, so
            ' each employee gets a separate row, and NumberOfEmp and EmpCount repeat the line's
            ' head count on each of them.
            Dim Line = Function() As AnuualBudgetDiscrepancyView
                           Dim R As New AnuualBudgetDiscrepancyView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth,
                               .OccupationCode = Budget.OccupationCode, .OccupationName = If(Occupation Is Nothing, Nothing, If(DisplayAlternateNames, Occupation.OccupationNameAlternate, Occupation.OccupationName)),
                               .NumberOfEmp = Paid.Count, .EmpCount = Paid.Count, .MaxCount = If(Budget.MaxCount, 0), .MinPay = If(Budget.MinPay, 0), .MaxPay = If(Budget.MaxPay, 0),
                               .MasterCurrencyFormat = MasterCurrencyFormat, .NegativeCurrencyFormat = "(" & MasterCurrencyFormat & ")"}
                           FillUnitLevels(R, Budget.UnitID, Units)
                           Return R
                       End Function
            ' A budget line with nobody paid still yields one row without an employee, so its
            ' maximum count and pay range are shown with a head count of 0.
            If Paid.Count = 0 Then
                Rows.Add(Line())
                Continue For
            End If
            For Each P In Paid
                Dim Row = Line()
                ' Payroll data fills the number and salary even when the employee is no longer on
                ' file; only name, start date and state stay empty then.
                Dim E = EmployeeOf(P.EmployeeNumber)
                Row.EmployeeNumber = P.EmployeeNumber
                Row.CurrentBasicSalary = If(P.BasicSalary, 0)
                If E IsNot Nothing Then
                    Row.EmployeeName = If(DisplayAlternateNames, E.EmployeeFullNameAlternate, E.EmployeeFullName)
                    Row.StartDate = E.StartDate
                    Row.EmployeeStateCode = E.EmployeeStateCode
                End If
                ' Below the minimum the difference is negative, above the maximum it is positive,
                ' and in between it is 0; a maximum of 0, including a null one, sets no upper
                ' limit. With range 1000 to 2000, a salary of 900 gives -100, 2300 gives 300 and
                ' 1500 gives 0.
                Row.PayDiff = If(Row.CurrentBasicSalary < Row.MinPay, Row.CurrentBasicSalary - Row.MinPay, If(Row.MaxPay > 0 And Row.CurrentBasicSalary > Row.MaxPay, Row.CurrentBasicSalary - Row.MaxPay, 0D))
                Row.CanViewSalaries = True
                Rows.Add(Row)
            Next
        Next
        ' Rows stay in budget order, then payroll order within a line; no sorting is applied here.
        Return Rows
    End Function

End Class

Partial Public Class EmployeeChangeOfStatusReport

    ''' <summary>
    ''' The career movements of the filter's employees in the report's period: per movement its
    ''' date, reason, reference, and the unit and salary changes it carries.
    ''' </summary>
    Private Function GetCareerMovementDS() As List(Of EmployeeChangeOfStatusView)
        ' An open end of the report period takes the extreme date, so a missing FromDate or ToDate
        ' does not bound the movements on that side.
        Dim FirstDay = If(FromDate, Date.MinValue)
        Dim LastDay = If(ToDate, Date.MaxValue)
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Movements = DataContext.Set(Of Entities.EmployeeMovement)().
            Where(Function(M) M.ClusterCode = ClusterCode And M.PropertyCode = PropertyCode And Numbers.Contains(M.EmployeeNumber) And M.MovementDate >= FirstDay And M.MovementDate <= LastDay).ToList()
        ' The movement IDs let each detail table be read with a single query instead of one query
        ' per movement.
        Dim Ids = Movements.Select(Function(M) M.MovementID).ToList()
        Dim UnitMoves = DataContext.Set(Of Entities.EmployeeMovementUnit)().Where(Function(U) U.ClusterCode = ClusterCode And Ids.Contains(U.MovementID)).ToList()
        Dim Increases = DataContext.Set(Of Entities.EmployeeMovementIncreas)().Where(Function(I) I.ClusterCode = ClusterCode And Ids.Contains(I.MovementID)).ToList()
        Dim Reasons = DataContext.Set(Of Entities.MovementReason)().Where(Function(R) R.ClusterCode = ClusterCode).ToList()
        Dim Units = Helper.GetThreeLevelAdminUnits(DataContext, ClusterCode, PropertyCode, DisplayAlternateNames)
        Dim Rows As New List(Of EmployeeChangeOfStatusView)
        ' Movements are listed per employee in date order.
        For Each M In Movements.OrderBy(Function(X) X.EmployeeNumber).ThenBy(Function(X) X.MovementDate)
            Dim Movement = M
            ' Every movement's employee is in Employees, because the query kept only their
            ' numbers, so First always finds one.
            Dim Row = NewEmployeeRow(Of EmployeeChangeOfStatusView)(Employees.First(Function(E) E.EmployeeNumber = Movement.EmployeeNumber))
            Row.MovementDate = M.MovementDate
            Row.ReferanceNumber = M.ReferenceNumber
            Row.CanViewSalary = True
            Row.CurrencyFormat = MasterCurrencyFormat
            Dim Reason = Reasons.FirstOrDefault(Function(R) R.MovementReasonCode = Movement.MovementReasonCode)
            If Reason IsNot Nothing Then Row.MovementReasonName = If(DisplayAlternateNames, Reason.MovementReasonNameAlternate, Reason.MovementReasonName)
            ' Only the first unit change and the first salary increase of a movement are shown.
            Dim UnitMove = UnitMoves.FirstOrDefault(Function(U) U.MovementID = Movement.MovementID)
            If UnitMove IsNot Nothing Then
                ' Unit names are filled only for units in the three-level unit list, while
                ' NewUnitID is set whatever the lookup finds.
                If Units.ContainsKey(UnitMove.OldUnitID) Then Row.PreviousUnit = Units(UnitMove.OldUnitID).UnitName
                If Units.ContainsKey(UnitMove.NewUnitID) Then
                    Row.NewUnit = Units(UnitMove.NewUnitID).UnitName
                    Row.NewUnitCode = Units(UnitMove.NewUnitID).UnitCode
                End If
                Row.NewUnitID = UnitMove.NewUnitID
            End If
            Dim Increase = Increases.FirstOrDefault(Function(I) I.MovementID = Movement.MovementID)
            If Increase IsNot Nothing Then
                Row.PreviousSalary = Increase.OldBasicSalary
                Row.IncreaseAmount = Increase.IncreaseAmount
                Row.NewSalary = Increase.NewBasicSalary
            End If
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public Class DependantsByAge

    ''' <summary>
    ''' The dependants of the filter's employees with their age at the report's date, put in age
    ''' bands of RankStep years (Rank 1 is 0 to RankStep); Amount counts one per dependant.
    ''' </summary>
    Private Function GetDependantsByAgeDS() As List(Of DependantsByAgeView)
        ' Ages are taken at the report's end date, or today when it has none.
        Dim AtDate = If(ToDate, Date.Today)
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Types = DataContext.Set(Of Entities.DependantType)().Where(Function(T) T.ClusterCode = ClusterCode).ToList()
        Dim Dependants = DataContext.Set(Of Entities.EmployeeDependant)().
            Where(Function(D) D.ClusterCode = ClusterCode And D.PropertyCode = PropertyCode And Numbers.Contains(D.EmployeeNumber)).ToList()
        Dim Rows As New List(Of DependantsByAgeView)
        For Each D In Dependants.OrderBy(Function(X) X.EmployeeNumber).ThenBy(Function(X) X.DependantNumber)
            Dim Dependant = D
            ' Age is whole years of 365.25 days, rounded down: 4000 days gives 10.95, so 10.
            Dim Age = CDec(Math.Floor((AtDate - D.BirthDate).TotalDays / 365.25))
            ' Dividing by at least 1 keeps a RankStep of 0 from dividing by zero; with RankStep 5
            ' an age of 12 gives rank 3 (10 to 15), and an age of exactly 10 also falls in rank 3,
            ' so the lower limit is inclusive and the upper one exclusive.
            Dim Rank = CInt(Math.Floor(Age / Math.Max(RankStep, 1))) + 1
            Dim Row = NewEmployeeRow(Of DependantsByAgeView)(Employees.First(Function(E) E.EmployeeNumber = Dependant.EmployeeNumber))
            Row.DependantTypeCode = D.DependantTypeCode
            Dim DependantType = Types.FirstOrDefault(Function(T) T.DependantTypeCode = Dependant.DependantTypeCode)
            If DependantType IsNot Nothing Then Row.DependantTypeName = If(DisplayAlternateNames, DependantType.DependantTypeNameAlternate, DependantType.DependantTypeName)
            Row.DependantNumber = D.DependantNumber.ToString()
            Row.DependantName = If(DisplayAlternateNames, D.DependantNameAlternate, D.DependantName)
            Row.Age = Age
            Row.Rank = Rank
            Row.LowerLimit = ((Rank - 1) * RankStep).ToString()
            Row.UpperLimit = (Rank * RankStep).ToString()
            ' Each row counts one dependant, so summing Amount per band gives the number of
            ' dependants.
            Row.Amount = 1
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public Class HeadCountByMonthReport

    ''' <summary>
    ''' The head count of the report's year: per month and unit, the number of the filter's
    ''' employees paid in that month.
    ''' </summary>
    Private Function GetHeadCountByMonthReport() As List(Of HeadCountByMonthView)
        ' The filter view of a payroll report takes the considered pay months: here the months of the year.
        If ConsideredPayrollMonths.Count = 0 Then ConsideredPayrollMonths.AddRange(Enumerable.Range(1, 12).Select(Function(M) M.ToString("00") & "/" & Year))
        ' The filter view is read after the considered months are set, so it covers the employees
        ' of the whole year.
        Dim Numbers = GetFilterView().Select(Function(F) F.EmployeeNumber).Distinct().ToList()
        ' EndsWith(Year) keeps payrolls of every month of the year, given the "MM/yyyy" shape of
        ' PayMonth.
        Dim Payrolls = DataContext.Set(Of Entities.MonthlyPayroll)().
            Where(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode And P.PayMonth.EndsWith(Year) And Numbers.Contains(P.EmployeeNumber)).ToList()
        Dim Units = Helper.GetThreeLevelAdminUnits(DataContext, ClusterCode, PropertyCode, DisplayAlternateNames)
        Dim Rows As New List(Of HeadCountByMonthView)
        ' Groups by month and unit, with a null unit mapped to 0; the Key fields make rows with
        ' equal month and unit fall into one group.
        For Each G In Payrolls.GroupBy(Function(P) New With {Key P.PayMonth, Key .UnitID = If(P.UnitID, 0)})
            ' A scratch row reuses FillUnitLevels; its fields are then copied onto the head count
            ' row, and stay empty for a unit not in Units.
            Dim Levels As New AdminUnitThreeLevelView
            FillUnitLevels(Levels, G.Key.UnitID, Units)
            ' The first two characters are the month number, for example "03", which Val turns
            ' into 3 and the invariant culture names "March".
            Dim MonthNumber = Left(G.Key.PayMonth, 2)
            Rows.Add(New HeadCountByMonthView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .UnitID = G.Key.UnitID.ToString(),
                     .UnitCode = Levels.UnitCode, .UnitName = Levels.UnitName, .ParentUnitID = Levels.ParentUnitID,
                     .Level1UnitCode = Levels.Level1UnitCode, .Level1UnitName = Levels.Level1UnitName, .Level1RecordOrder = Levels.Level1RecordOrder,
                     .Level2UnitCode = Levels.Level2UnitCode, .Level2UnitName = Levels.Level2UnitName, .Level2RecordOrder = Levels.Level2RecordOrder,
                     .Level3UnitCode = Levels.Level3UnitCode, .Level3UnitName = Levels.Level3UnitName, .Level3RecordOrder = Levels.Level3RecordOrder,
                     .EmployeeCount = G.Select(Function(P) P.EmployeeNumber).Distinct().Count(), .MonthNumber = MonthNumber,
                     .MonthName = Globalization.CultureInfo.InvariantCulture.DateTimeFormat.GetMonthName(CInt(Val(MonthNumber)))})
        Next
        ' Two-digit month numbers sort as text in calendar order, then units by code.
        Return Rows.OrderBy(Function(R) R.MonthNumber).ThenBy(Function(R) R.UnitCode).ToList()
    End Function

End Class

Partial Public Class HeadCountByAverageIncomeReport

    ''' <summary>
    ''' The pay month's basic salaries of the filter's employees in the master currency, each put in
    ''' a salary band of RankStep (Rank 1 is 0 to RankStep).
    ''' </summary>
    Private Function AverageIncomeRows() As List(Of AverageIncomeHeadCountView)
        Return PayMonthPayrolls(PayMonth).Select(Function(P)
                                                     ' The salary is converted to the master currency by
                                                     ' the payroll's exchange rate, taking 1 when it is
                                                     ' missing: 1000 at a rate of 3.75 gives 3750.
                                                     Dim Salary = If(P.BasicSalary, 0D) * CDec(If(P.ExchangeRate, 1.0))
                                                     ' With RankStep 1000 a salary of 3750 gives rank 4,
                                                     ' the band 3000 to 4000; a salary equal to a band's
                                                     ' upper limit falls into the next band.
                                                     Dim Rank = CInt(Math.Floor(Salary / Math.Max(RankStep, 1))) + 1
                                                     Return New AverageIncomeHeadCountView With {.ClusterCode = P.ClusterCode, .Propertycode = P.PropertyCode, .EmployeeNumber = P.EmployeeNumber,
                                                         .EmployeesCount = 1, .Salary = Salary, .ExchangeRate = P.ExchangeRate, .MasterExchangeRate = 1.0, .Rank = Rank,
                                                         .LowerLimit = (Rank - 1) * RankStep, .UpperLimit = Rank * RankStep}
                                                 End Function).ToList()
    End Function

    ''' <summary>The head count per salary band.</summary>
    Private Function DSForHeadCountByAverageIncomeRpt() As List(Of HeadCountByAverageIncomeReportView)
        ' Only bands that hold at least one employee appear; every row of a band has the same
        ' limits, because they derive from the rank alone.
        Return AverageIncomeRows().GroupBy(Function(R) R.Rank).OrderBy(Function(G) G.Key).
            Select(Function(G) New HeadCountByAverageIncomeReportView With {.Rank = G.Key, .LowerLimit = G.First().LowerLimit, .UpperLimit = G.First().UpperLimit, .EmployeesCount = G.Count()}).ToList()
    End Function

    ''' <summary>The employees of each salary band, with their salary.</summary>
    Private Function DSForHeadCountByAverageIncomeDescription() As List(Of HeadCountDescritpionView)
        ' Rows keep the employee-number order of PayMonthPayrolls rather than being grouped by
        ' band.
        Dim Rows = AverageIncomeRows()
        Dim Result As New List(Of HeadCountDescritpionView)
        For Each R In Rows
            Dim E = EmployeeOf(R.EmployeeNumber)
            Result.Add(New HeadCountDescritpionView With {.ClusterCode = R.ClusterCode, .PropertyCode = R.Propertycode, .EmployeeNumber = R.EmployeeNumber,
                       .EmployeeName = If(E Is Nothing, Nothing, If(DisplayAlternateNames, E.EmployeeFullNameAlternate, E.EmployeeFullName)),
                       .CanViewSalary = True, .Salary = R.Salary, .Rank = R.Rank, .LowerLimit = R.LowerLimit, .UpperLimit = R.UpperLimit, .CurrencyFormat = MasterCurrencyFormat})
        Next
        Return Result
    End Function

End Class

Partial Public Class ManningReport

    ''' <summary>
    ''' The manning of each property of the report and unit: the actual head count of the pay month
    ''' (record ThisMonth) and of the year to date (record YTD, distinct employees paid), beside the
    ''' budgeted maximum count of the year. The report's property counts only the payrolls its filter
    ''' keeps (selected employees, units and employee types, per month of the year to date).
    ''' </summary>
    Private Function GetManningDS() As List(Of ManningView)
        ' The year is kept as text for matching pay months and as a number for the budget year.
        Dim Year = Right(PayMonth, 4)
        Dim YearNumber = CInt(Year)
        ' Runs before GetFilterView is read on the next line.
        CreatePayMonthList(PeriodEnum.ByPayMonth)
        ' Each key joins a pay month and an employee number, so a payroll of the report's property
        ' counts only when the filter kept that employee in that same month.
        Dim Kept = GetFilterView().Select(Function(F) F.PayMonth & "|" & F.EmployeeNumber).ToList()
        ' Without a property list, only the report's own property is reported.
        Dim Properties = If(PropertyList Is Nothing OrElse PropertyList.Count = 0, New List(Of String) From {PropertyCode}, PropertyList)
        Dim Rows As New List(Of ManningView)
        For Each P In Properties
            Dim Prop = P
            Dim PropertyRow = DataContext.Set(Of Entities.Property)().FirstOrDefault(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = Prop)
            ' When the property record is missing, its code stands in for its name.
            Dim PropertyName = If(PropertyRow Is Nothing, Prop, If(DisplayAlternateNames, PropertyRow.PropertyNameAlternate, PropertyRow.PropertyName))
            Dim Units = Helper.GetThreeLevelAdminUnits(DataContext, ClusterCode, Prop, DisplayAlternateNames)
            ' The database narrows to the year; the in-memory step then keeps months up to the pay
            ' month, which an ordinal text comparison gets right because both sides share the
            ' "MM/yyyy" shape and year. The filter keys apply only to the report's own property;
            ' every other property counts all its payrolls.
            Dim Payrolls = DataContext.Set(Of Entities.MonthlyPayroll)().
                Where(Function(X) X.ClusterCode = ClusterCode And X.PropertyCode = Prop And X.PayMonth.EndsWith(Year)).ToList().
                Where(Function(X) String.CompareOrdinal(X.PayMonth, PayMonth) <= 0 AndAlso (Prop <> PropertyCode OrElse Kept.Contains(X.PayMonth & "|" & X.EmployeeNumber))).ToList()
            Dim Budgets = DataContext.Set(Of Entities.Budget)().Where(Function(B) B.ClusterCode = ClusterCode And B.PropertyCode = Prop And B.BudgetYear = YearNumber).ToList()
            ' Units come from both payrolls and budgets, so a budgeted unit with nobody paid shows
            ' an actual count of 0, and a unit paid without a budget shows a budgeted count of 0.
            Dim UnitIDs = Payrolls.Select(Function(X) If(X.UnitID, 0)).Union(Budgets.Select(Function(B) B.UnitID)).Distinct().ToList()
            For Each U In UnitIDs
                Dim UnitID = U
                ' ThisMonth counts distinct employees paid in the pay month; YTD counts distinct
                ' employees paid in any month of the year up to it, so an employee paid in several
                ' months counts once.
                Dim Counts = New Dictionary(Of ManningReport.RecordTypes, Integer) From {
                    {RecordTypes.ThisMonth, Payrolls.Where(Function(X) If(X.UnitID, 0) = UnitID And X.PayMonth = PayMonth).Select(Function(X) X.EmployeeNumber).Distinct().Count()},
                    {RecordTypes.YTD, Payrolls.Where(Function(X) If(X.UnitID, 0) = UnitID).Select(Function(X) X.EmployeeNumber).Distinct().Count()}}
                ' The budgeted count sums the maximum counts of all the unit's budget lines,
                ' across occupations, taking null as 0, and is used for both records.
                Dim Budgeted = Budgets.Where(Function(B) B.UnitID = UnitID).Sum(Function(B) If(B.MaxCount, 0))
                For Each Record In Counts
                    ' Each unit yields four rows: actual and budgeted for ThisMonth, then actual
                    ' and budgeted for YTD.
                    For Each Detail In New DetailRecords() {DetailRecords.ActualManning, DetailRecords.BudgetedManning}
                        ' Record and detail codes are the enum values as text, and their names are
                        ' the enum member names.
                        Dim Row As New ManningView With {.ClusterCode = ClusterCode, .PropertyCode = Prop, .PropertyName = PropertyName,
                            .RecordCode = CInt(Record.Key).ToString(), .RecordName = Record.Key.ToString(),
                            .DetailCode = CInt(Detail).ToString(), .DetailName = Detail.ToString(),
                            .Amount = If(Detail = DetailRecords.ActualManning, Record.Value, Budgeted)}
                        FillUnitLevels(Row, UnitID, Units)
                        Rows.Add(Row)
                    Next
                Next
            Next
        Next
        Return Rows
    End Function

End Class

End Namespace
