Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.Reports
Partial Public Class KeyHumanResourcesStatisticsReport

    Private Shared ReadOnly MonthFieldNames As String() = {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"}

#Region "Prepare Data"

    ''' <summary>
    ''' The start date each employee counts from in each considered month: an employee whose start date
    ''' (rehire or transfer in) is later than the corporate start date counts from the corporate start
    ''' date before the pay month the start falls in, and from the start date from that month on.
    ''' </summary>
    Private Sub PerpareNewHireDic()
        Dim Employees = DataContext.Set(Of Employee)().Where(Function(E) E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode).ToList()
        ' The employee's own start date stands for every month; a start date inside the year marks the
        ' month from which the employee counts (months before it keep the corporate start date).
        For Each E In Employees
            If E.CorporateStartDate.HasValue AndAlso E.CorporateStartDate.Value < E.StartDate Then
                Dim StartMonth = PayrollMonthQry.FirstOrDefault(Function(P) P.LastDate >= E.StartDate)
                If StartMonth IsNot Nothing Then PerpareNewHireDic(E.EmployeeNumber, E.StartDate, E.CorporateStartDate.Value, StartMonth.PayMonth)
            End If
        Next
    End Sub

    ''' <summary>
    ''' One profile per employee and considered month of the report's year, from the monthly payrolls
    ''' of the employees the filter keeps: grade, gender, nationality, start dates, service band at the
    ''' month's last date, whether the employee was transferred in during the month and whether the
    ''' payroll terminated.
    ''' </summary>
    Private Sub PrepareEmployeeProfiles()
        Dim Months = PayrollMonthQry
        Dim MonthCodes = Months.Select(Function(P) P.PayMonth).ToList()
        Dim Payrolls = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, MonthCodes, GetFilterView(True)).ToList()
        Dim Employees = DataContext.Set(Of Employee)().Where(Function(E) E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode).ToList()
        EmployeeProfiles = New List(Of EmployeeProfileView)
        For Each MP In Payrolls
            Dim E = Employees.FirstOrDefault(Function(X) X.EmployeeNumber = MP.EmployeeNumber)
            If E Is Nothing Then Continue For
            Dim Month = Months.First(Function(P) P.PayMonth = MP.PayMonth)
            Dim StartDate = CorrectStartDate(E.EmployeeNumber, E.StartDate, MP.PayMonth)
            Dim MonthStart = New Date(Month.LastDate.Year, Month.LastDate.Month, 1)
            EmployeeProfiles.Add(New EmployeeProfileView With {
                .ClusterCode = MP.ClusterCode, .PropertyCode = MP.PropertyCode, .EmployeeNumber = MP.EmployeeNumber, .PayMonth = MP.PayMonth,
                .UnitID = If(MP.UnitID, 0), .GradeCode = MP.GradeCode, .GenderCode = E.GenderCode, .NationalityCode = E.NationalityCode,
                .Foreigner = E.Foreigner, .StartDate = E.StartDate, .CorporateStartDate = E.CorporateStartDate,
                .ExchangeRate = If(MP.ExchangeRate, 1.0),
                .ServiceYearsCategory = DetermineServiceYearCategory(E.EmployeeNumber, If(ServiceYearsByCorporateStartDateFlage, If(E.CorporateStartDate, E.StartDate), E.StartDate), MP.PayMonth, Month.LastDate),
                .TransferInByDate = StartDate >= MonthStart AndAlso StartDate <= Month.LastDate AndAlso E.CorporateStartDate.HasValue AndAlso E.CorporateStartDate.Value < StartDate,
                .MonthlyPayrollTerminated = MP.Terminated})
        Next
    End Sub

    ''' <summary>
    ''' The employees paid in each month of the previous year (key EmployeeNumber_PayMonth), and those of
    ''' them still paid in the same month of the report's year.
    ''' </summary>
    Private Sub PreparePreviousYearEmployees()
        Dim LastYearMonths = Monthlist.Select(Function(M) M.PayMonthOfLastYear).ToList()
        Dim Payrolls = DataContext.Set(Of MonthlyPayroll)().
            Where(Function(MP) MP.ClusterCode = ClusterCode And MP.PropertyCode = PropertyCode And LastYearMonths.Contains(MP.PayMonth)).
            Select(Function(MP) New With {MP.EmployeeNumber, MP.PayMonth}).ToList()
        PreviousYearEmployee = Payrolls.Select(Function(P) P.EmployeeNumber & "_" & P.PayMonth).Distinct().
            ToDictionary(Function(K) K, Function(K) New PreviousYearEmployeeView With {.Key = K})
        PreviousYearCurrentEmployee = New Dictionary(Of String, PreviousYearEmployeeView)
        For Each Profile In EmployeeProfiles
            Dim LastYearKey = Profile.EmployeeNumber & "_" & Profile.PayMonth.Substring(0, 3) & (CInt(Profile.PayMonth.Substring(3, 4)) - 1).ToString()
            If PreviousYearEmployee.ContainsKey(LastYearKey) AndAlso Not PreviousYearCurrentEmployee.ContainsKey(LastYearKey) Then
                PreviousYearCurrentEmployee.Add(LastYearKey, PreviousYearEmployee(LastYearKey))
            End If
        Next
    End Sub

#End Region

#Region "Rows"

    ''' <summary>A new row of the given group, sub-group and key, with its captions.</summary>
    Private Function NewStatisticsRow(MainGroup As MainGroupName, SubGroup As SubGroupName, Key As Integer, Description As String) As KeyHumanResourcesStatisticsView
        Dim Row As New KeyHumanResourcesStatisticsView With {
            .MainGroupCode = MainGroup, .MainGroupName = GetRecordName(MainGroup),
            .SubGroupCode = SubGroup, .SubGroupName = GetRecordName(SubGroup),
            .Key = Key, .Decription = Description}
        Row.FillCaptions(MasterCurrency.CurrencyName)
        Return Row
    End Function

    ''' <summary>
    ''' Fills each month of the report's year with the value Count gives for its pay month, and with
    ''' its share of the month's total headcount where WithPercent; then appends the row.
    ''' </summary>
    Private Sub FillMonths(Row As KeyHumanResourcesStatisticsView, Count As Func(Of String, Decimal), WithPercent As Boolean)
        For Each Mon In Monthlist.Where(Function(M) Not String.IsNullOrEmpty(M.PayMonth)).ToList()
            Dim Index = CInt(Mon.MonthNumber) - 1
            If Index < 0 OrElse Index > 11 Then Continue For
            Dim Value = Count(Mon.PayMonth)
            CallByName(Row, MonthFieldNames(Index) & "Value", CallType.Let, CStr(Value))
            If WithPercent Then
                Dim Total = Val(CallByName(TotalHeadCountRow, MonthFieldNames(Index) & "Value", CallType.Get))
                If Total <> 0 Then CallByName(Row, MonthFieldNames(Index) & "Percent", CallType.Let, String.Format("{0:P1}", Math.Round(Value / Total, 3, MidpointRounding.AwayFromZero)))
            End If
        Next
        KeyHumanResourcesStatisticsList.Add(Row)
    End Sub

    ''' <summary>One row per gender: the month's profiles of that gender and their share of the headcount.</summary>
    Private Sub FillGenderStatistics()
        Dim Genders = DataContext.Set(Of Gender)().Where(Function(G) G.ClusterCode = ClusterCode).OrderBy(Function(G) G.GenderCode).ToList()
        For x As Integer = 0 To Genders.Count - 1
            Dim Code = Genders(x).GenderCode
            Dim Row = NewStatisticsRow(MainGroupName.DEMOGRAPHICS, SubGroupName.ByGender, x, If(DisplayAlternateNames, Genders(x).GenderNameAlternate, Genders(x).GenderName))
            FillMonths(Row, Function(PM) EmployeeProfiles.Where(Function(P) P.PayMonth = PM And P.GenderCode = Code).Count(), True)
        Next
    End Sub

    ''' <summary>One row per service band (less than a year up to nineteen years and more).</summary>
    Private Sub FillServiceStatistics()
        For Band As Integer = KeyName.LessthanOneYearOfService To KeyName.MorethanTwintyYearsOfService
            Dim Category = Band
            Dim Row = NewStatisticsRow(MainGroupName.DEMOGRAPHICS, SubGroupName.ByService, Band, GetRecordName(CType(Band, KeyName)))
            FillMonths(Row, Function(PM) EmployeeProfiles.Where(Function(P) P.PayMonth = PM And P.ServiceYearsCategory = Category).Count(), True)
        Next
    End Sub

    ''' <summary>
    ''' Last year's headcount in the same month, with the growth of this year's headcount over it as the
    ''' month's percent.
    ''' </summary>
    Private Sub FillTotalHeadCountLastYearAndGrowth()
        Dim Row = NewStatisticsRow(MainGroupName.DEMOGRAPHICS, SubGroupName.HeadCountLastYear, KeyName.TotalHeadCountLastYearAndGrowth, GetRecordName(KeyName.TotalHeadCountLastYearAndGrowth))
        For Each Mon In Monthlist.Where(Function(M) Not String.IsNullOrEmpty(M.PayMonth)).ToList()
            Dim Index = CInt(Mon.MonthNumber) - 1
            Dim LastYear = Mon.PayMonthOfLastYear
            Dim LastYearCount = PreviousYearEmployee.Keys.Where(Function(K) K.EndsWith("_" & LastYear)).Count()
            Dim ThisYearCount = EmployeeProfiles.Where(Function(P) P.PayMonth = Mon.PayMonth).Count()
            CallByName(Row, MonthFieldNames(Index) & "Value", CallType.Let, CStr(LastYearCount))
            CallByName(Row, MonthFieldNames(Index) & "Percent", CallType.Let,
                       If(LastYearCount = 0, ZeroPercent, String.Format("{0:P1}", Math.Round((ThisYearCount - LastYearCount) / LastYearCount, 3, MidpointRounding.AwayFromZero))))
        Next
        KeyHumanResourcesStatisticsList.Add(Row)
    End Sub

    ''' <summary>The employees transferred in during each month (start inside the month after an earlier corporate start).</summary>
    Private Sub FillTotalNumberOfTransfers()
        Dim Row = NewStatisticsRow(MainGroupName.PROMOTIONSANDNEWHIRES, SubGroupName.NoGroup, KeyName.TotalNumberOfTransfersIn, GetRecordName(KeyName.TotalNumberOfTransfersIn))
        FillMonths(Row, Function(PM) EmployeeProfiles.Where(Function(P) P.PayMonth = PM And P.TransferInByDate).Count(), True)
    End Sub

    ''' <summary>The posted promotion movements (reason PromotionReason) of the month's profiled employees.</summary>
    Private Sub FillTotalNumberOfPromotions()
        Dim Reason = PromotionReason
        Dim Promotions = DataContext.Set(Of EmployeeMovement)().
            Where(Function(M) M.ClusterCode = ClusterCode And M.PropertyCode = PropertyCode And M.Posted And M.MovementReasonCode = Reason).ToList()
        Dim Row = NewStatisticsRow(MainGroupName.PROMOTIONSANDNEWHIRES, SubGroupName.NoGroup, KeyName.TotalNumberOfPromotions, GetRecordName(KeyName.TotalNumberOfPromotions))
        FillMonths(Row, Function(PM) Promotions.Where(Function(M) M.PayMonth = PM AndAlso EmployeeProfiles.Any(Function(P) P.PayMonth = PM And P.EmployeeNumber = M.EmployeeNumber)).Count(), True)
    End Sub

    ''' <summary>One row per grade: the month's new hires (start date inside the month) of that grade.</summary>
    Private Sub FillTotalNewHireByGrade()
        Dim LastDates = PayrollMonthQry.ToDictionary(Function(P) P.PayMonth, Function(P) P.LastDate)
        For x As Integer = 0 To Grades.Count - 1
            Dim GradeCode = Grades(x).GradeCode
            Dim Row = NewStatisticsRow(MainGroupName.PROMOTIONSANDNEWHIRES, SubGroupName.NewHireByGrade, x, Grades(x).GradeName)
            FillMonths(Row, Function(PM) EmployeeProfiles.Where(Function(P) P.PayMonth = PM And P.GradeCode = GradeCode AndAlso LastDates.ContainsKey(PM) AndAlso
                                                                    P.StartDate.Year = LastDates(PM).Year AndAlso P.StartDate.Month = LastDates(PM).Month).Count(), True)
        Next
    End Sub

    ''' <summary>The leavers of each month (payrolls that terminated), as a share of the month's headcount.</summary>
    Private Sub FillTotalNumberOfTurnOver()
        Dim Row = NewStatisticsRow(MainGroupName.TURNOVER, SubGroupName.NoGroup, KeyName.TotalLeaversNotIncludeTransfers, GetRecordName(KeyName.TotalLeaversNotIncludeTransfers))
        FillMonths(Row, Function(PM) EmployeeProfiles.Where(Function(P) P.PayMonth = PM And P.MonthlyPayrollTerminated).Count(), True)
    End Sub

    ''' <summary>The employees paid overtime in each month, their overtime hours and its cost in the master currency.</summary>
    Private Sub FillOverTime()
        Dim Months = PayrollMonthQry.Select(Function(P) P.PayMonth).ToList()
        Dim Overtimes = DataContext.Set(Of Overtime)().
            Where(Function(O) O.ClusterCode = ClusterCode And O.PropertyCode = PropertyCode And O.Posted And Months.Contains(O.PayMonth)).ToList().
            Where(Function(O) EmployeeProfiles.Any(Function(P) P.PayMonth = O.PayMonth And P.EmployeeNumber = O.EmployeeNumber)).ToList()
        Dim Rate = Function(O As Overtime) EmployeeProfiles.First(Function(P) P.PayMonth = O.PayMonth And P.EmployeeNumber = O.EmployeeNumber).ExchangeRate
        FillMonths(NewStatisticsRow(MainGroupName.OVERTIMEEXPENSES, SubGroupName.NoGroup, KeyName.TotalNumberOfColleaguesEarningOvertime, GetRecordName(KeyName.TotalNumberOfColleaguesEarningOvertime)),
                   Function(PM) Overtimes.Where(Function(O) O.PayMonth = PM).Select(Function(O) O.EmployeeNumber).Distinct().Count(), False)
        FillMonths(NewStatisticsRow(MainGroupName.OVERTIMEEXPENSES, SubGroupName.NoGroup, KeyName.TotalOvertimeHours, GetRecordName(KeyName.TotalOvertimeHours)),
                   Function(PM) Overtimes.Where(Function(O) O.PayMonth = PM).Sum(Function(O) O.OTHours), False)
        FillMonths(NewStatisticsRow(MainGroupName.OVERTIMEEXPENSES, SubGroupName.NoGroup, KeyName.TotalCostOfOvertime, GetRecordName(KeyName.TotalCostOfOvertime)),
                   Function(PM) Math.Round(Overtimes.Where(Function(O) O.PayMonth = PM).Sum(Function(O) O.OTAmount * CDec(Rate(O))), MasterCurrency.CurrencyDecimals), False)
    End Sub

    ''' <summary>The paid sick days of each month: the vacation days taken of the report's vacation type.</summary>
    Private Sub FillSickDays()
        Dim Months = PayrollMonthQry.Select(Function(P) P.PayMonth).ToList()
        Dim TypeCode = VacationTypeCode
        Dim Vacations = DataContext.Set(Of MonthlyPayrollVacation)().
            Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode And Months.Contains(V.PayMonth) And V.VacationTypeCode = TypeCode).ToList().
            Where(Function(V) EmployeeProfiles.Any(Function(P) P.PayMonth = V.PayMonth And P.EmployeeNumber = V.EmployeeNumber)).ToList()
        FillMonths(NewStatisticsRow(MainGroupName.SICKDAYS, SubGroupName.NoGroup, KeyName.TotalNumberOfPaidSickDays, GetRecordName(KeyName.TotalNumberOfPaidSickDays)),
                   Function(PM) Vacations.Where(Function(V) V.PayMonth = PM).Sum(Function(V) If(V.Taken, 0D)), False)
    End Sub

#End Region

End Class
End Namespace
