Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports

Partial Public MustInherit Class BayanReportBase

    ''' <summary>The first and last day the timekeeping reports cover (the report's dates, else the pay month's).</summary>
    Private Function TKPeriod() As KeyValuePair(Of Date, Date)
        Dim FirstDay = FromDate
        Dim LastDay = ToDate
        If Not FirstDay.HasValue OrElse Not LastDay.HasValue Then
            Dim Month = DataContext.Set(Of Entities.PayrollMonth)().FirstOrDefault(Function(M) M.ClusterCode = ClusterCode And M.PropertyCode = PropertyCode And M.PayMonth = PayMonth)
            If Month IsNot Nothing Then
                If Not FirstDay.HasValue Then FirstDay = Month.StartDate
                If Not LastDay.HasValue Then LastDay = Month.EndDate
            End If
        End If
        Return New KeyValuePair(Of Date, Date)(FirstDay.GetValueOrDefault(Date.Today).Date, LastDay.GetValueOrDefault(Date.Today).Date)
    End Function

    ''' <summary>The timekeeping records (in/out and leave transactions) of the filter's employees that start in the period.</summary>
    Protected Function PeriodTKRecords(Employees As List(Of Entities.Employee)) As List(Of Entities.TKRecord)
        Dim Period = TKPeriod()
        Dim FirstDay = Period.Key
        Dim EndDay = Period.Value.AddDays(1)
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Return DataContext.Set(Of Entities.TKRecord)().
            Where(Function(R) R.ClusterCode = ClusterCode And R.PropertyCode = PropertyCode And R.StartDate >= FirstDay And R.StartDate < EndDay And Numbers.Contains(R.EmployeeNumber)).
            ToList().OrderBy(Function(R) R.EmployeeNumber).ThenBy(Function(R) R.StartDate).ToList()
    End Function

    ''' <summary>
    ''' The absentees of the period: per employee of the filter who records attendance, each day of
    ''' the period with neither a timekeeping record nor worked hours nor a vacation in the sheet.
    ''' </summary>
    Public Function GetAbsenteesInAPeriodDS() As List(Of AbsenteesInaPeriodView)
        Dim Period = TKPeriod()
        Dim Employees = GetFilteredEmployeeEntities().Where(Function(E) E.AttendanceRecord).ToList()
        Dim Records = PeriodTKRecords(Employees)
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim FirstDay = Period.Key
        Dim LastDay = Period.Value
        Dim Sheets = DataContext.Set(Of Entities.TKDailySheet)().
            Where(Function(S) S.ClusterCode = ClusterCode And S.PropertyCode = PropertyCode And S.TKDate >= FirstDay And S.TKDate <= LastDay And Numbers.Contains(S.EmployeeNumber)).ToList()
        Dim Rows As New List(Of AbsenteesInaPeriodView)
        For Each E In Employees
            Dim Day = FirstDay
            While Day <= LastDay
                Dim ThisDay = Day
                Dim Present = Records.Any(Function(R) R.EmployeeNumber = E.EmployeeNumber And R.StartDate.Date = ThisDay) OrElse
                    Sheets.Any(Function(S) S.EmployeeNumber = E.EmployeeNumber And S.TKDate = ThisDay And (If(S.TKHours, 0) > 0 Or Not String.IsNullOrEmpty(S.VacationTypeCode)))
                If Not Present AndAlso E.StartDate.Date <= ThisDay AndAlso (Not E.TerminationDate.HasValue OrElse E.TerminationDate.Value.Date >= ThisDay) Then
                    Dim Row = NewEmployeeRow(Of AbsenteesInaPeriodView)(E)
                    Row.TKDate = ThisDay
                    Rows.Add(Row)
                End If
                Day = Day.AddDays(1)
            End While
        Next
        Return WithNamesAndUnits(Rows)
    End Function

    ''' <summary>The employees of the filter present on the report's day: those with an open or closed attendance record that starts that day, with the first start time.</summary>
    Public Function GetAttendancInDayDS() As List(Of AttendanceInDayView)
        Dim Day = If(FromDate, Date.Today).Date
        Dim NextDay = Day.AddDays(1)
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Records = DataContext.Set(Of Entities.TKRecord)().
            Where(Function(R) R.ClusterCode = ClusterCode And R.PropertyCode = PropertyCode And R.TransTypeCode = "A" And R.StartDate >= Day And R.StartDate < NextDay And Numbers.Contains(R.EmployeeNumber)).ToList()
        Dim Rows = Records.GroupBy(Function(R) R.EmployeeNumber).
            Select(Function(G)
                       Dim Row = NewEmployeeRow(Of AttendanceInDayView)(Employees.First(Function(E) E.EmployeeNumber = G.Key))
                       Row.StartTime = G.Min(Function(R) R.StartDate).ToString("HH:mm")
                       Return Row
                   End Function).OrderBy(Function(R) R.EmployeeNumber).ToList()
        Return WithNamesAndUnits(Rows)
    End Function

    ''' <summary>The property's shifts, with their times, hours and off days.</summary>
    Protected Function GetTKShiftDS() As IQueryable(Of TKshiftView)
        Return DataContext.Set(Of Entities.TKShift)().Where(Function(S) S.ClusterCode = ClusterCode And S.PropertyCode = PropertyCode).ToList().
            Select(Function(S) New TKshiftView With {.ClusterCode = S.ClusterCode, .PropertyCode = S.PropertyCode, .ShiftCode = S.ShiftCode,
                       .ShiftName = If(DisplayAlternateNames, S.ShiftNameAlternate, S.ShiftName), .StartTime = S.StartTime, .EndTime = S.EndTime,
                       .ShiftHours = If(S.ShiftHours, 0), .WorkingHours = S.WorkingHours, .Offday1 = If(S.Offday1, 0), .Offday2 = If(S.Offday2, 0)}).AsQueryable()
    End Function

    ''' <summary>The attendance and leave records of the filter's employees in the period.</summary>
    Protected Function GetTKRecordDS() As IQueryable(Of Entities.TKRecord)
        Return PeriodTKRecords(GetFilteredEmployeeEntities()).AsQueryable()
    End Function

    ''' <summary>The leave ("L") records of the filter's employees in the period.</summary>
    Protected Function LoadTKRecords() As IEnumerable(Of Entities.TKRecord)
        Return PeriodTKRecords(GetFilteredEmployeeEntities()).Where(Function(R) R.TransTypeCode = "L").ToList()
    End Function

    ''' <summary>The filter's employees with their names and the unit's three levels.</summary>
    Protected Function LoadEmployeeList() As IEnumerable(Of EmployeeView)
        Return WithNamesAndUnits(GetFilteredEmployeeEntities().Select(Function(E) NewEmployeeRow(Of EmployeeView)(E)).ToList())
    End Function

    ''' <summary>
    ''' The month's leave totals per employee and leave type (the source says where the hours come
    ''' from; both read the timekeeping sheet here): total leave hours, the hours over the type's
    ''' monthly maximum as deducted hours, and those in days of the employee's shift.
    ''' </summary>
    Protected Function LoadLeaves(Source As SourceEnum) As IEnumerable(Of MonthlyLeavesView)
        Dim Period = TKPeriod()
        Dim FirstDay = Period.Key
        Dim LastDay = Period.Value
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Types = DataContext.Set(Of Entities.VacationType)().Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode And V.IsLeave).ToList()
        Dim Shifts = DataContext.Set(Of Entities.TKShift)().Where(Function(S) S.ClusterCode = ClusterCode And S.PropertyCode = PropertyCode).ToList()
        Dim Sheets = DataContext.Set(Of Entities.TKDailySheet)().
            Where(Function(S) S.ClusterCode = ClusterCode And S.PropertyCode = PropertyCode And S.TKDate >= FirstDay And S.TKDate <= LastDay And Numbers.Contains(S.EmployeeNumber) And S.VacationTypeCode IsNot Nothing).ToList()
        Dim Rows As New List(Of MonthlyLeavesView)
        For Each G In Sheets.GroupBy(Function(S) New With {Key S.EmployeeNumber, Key S.VacationTypeCode})
            Dim Key = G.Key
            Dim VacationType = Types.FirstOrDefault(Function(V) V.VacationTypeCode = Key.VacationTypeCode)
            If VacationType Is Nothing Then Continue For
            Dim E = Employees.First(Function(X) X.EmployeeNumber = Key.EmployeeNumber)
            Dim Total = G.Sum(Function(S) If(S.TotalLeaveHours, If(S.ApprovedHours, 0)))
            Dim Deducted = Math.Max(0D, Total - If(VacationType.MaxMonthlyLeaveHours, Total))
            Dim Shift = Shifts.FirstOrDefault(Function(S) S.ShiftCode = E.DefaultShiftCode)
            Dim DayHours = If(Shift Is Nothing OrElse Shift.WorkingHours = 0, 8D, Shift.WorkingHours)
            Dim Row = NewEmployeeRow(Of MonthlyLeavesView)(E)
            Row.VacationTypeCode = Key.VacationTypeCode
            Row.TotalHours = Total
            Row.DeductedHours = Deducted
            Row.DeductedDays = Math.Round(Deducted / DayHours, 2)
            Row.MaxMonthlyLeaveHours = VacationType.MaxMonthlyLeaveHours
            Rows.Add(Row)
        Next
        Return Rows
    End Function

    ''' <summary>
    ''' The pending hours of the period per employee of the filter: the approved hours of the
    ''' timekeeping sheet, the hours granted (vacation hours), the deducted hours and what remains
    ''' pending (approved minus granted minus deducted).
    ''' </summary>
    Public Function GetMonthlyPendingHoursDS() As List(Of MonthlyPendingHoursView)
        Dim Period = TKPeriod()
        Dim FirstDay = Period.Key
        Dim LastDay = Period.Value
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Sheets = DataContext.Set(Of Entities.TKDailySheet)().
            Where(Function(S) S.ClusterCode = ClusterCode And S.PropertyCode = PropertyCode And S.TKDate >= FirstDay And S.TKDate <= LastDay And Numbers.Contains(S.EmployeeNumber)).ToList()
        Dim Rows = Sheets.GroupBy(Function(S) S.EmployeeNumber).
            Select(Function(G)
                       Dim Row = NewEmployeeRow(Of MonthlyPendingHoursView)(Employees.First(Function(E) E.EmployeeNumber = G.Key))
                       Row.ApprovedHours = G.Sum(Function(S) If(S.ApprovedHours, 0))
                       Row.GrantedHours = G.Where(Function(S) S.VacationTypeCode IsNot Nothing).Sum(Function(S) If(S.ApprovedHours, 0))
                       Row.DeductedHours = G.Sum(Function(S) If(S.DeductedHours, 0))
                       Row.PendingHours = Row.ApprovedHours - Row.GrantedHours - Row.DeductedHours
                       Return Row
                   End Function).OrderBy(Function(R) R.EmployeeNumber).ToList()
        Return WithNamesAndUnits(Rows)
    End Function

    ''' <summary>
    ''' The working days of the pay month per employee of the payroll, with the actual basic salary,
    ''' and, for the year to the pay month, their sums.
    ''' </summary>
    Public Function GetMonthlyWorkingDaysDS() As List(Of MonthlyWorkingDaysView)
        Dim Year = Right(PayMonth, 4)
        Dim Payrolls = DataContext.Set(Of Entities.MonthlyPayroll)().
            Where(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode And P.PayMonth.EndsWith(Year)).ToList().
            Where(Function(P) String.CompareOrdinal(P.PayMonth, PayMonth) <= 0).ToList()
        Dim Employees = GetFilteredEmployeeEntities()
        Dim Currencies = DataContext.Set(Of Entities.Currency)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        Dim Rows As New List(Of MonthlyWorkingDaysView)
        For Each P In Payrolls.Where(Function(X) X.PayMonth = PayMonth)
            Dim E = Employees.FirstOrDefault(Function(X) X.EmployeeNumber = P.EmployeeNumber)
            If E Is Nothing Then Continue For
            Dim Number = P.EmployeeNumber
            Dim Year_ = Payrolls.Where(Function(X) X.EmployeeNumber = Number).ToList()
            Dim Row = NewEmployeeRow(Of MonthlyWorkingDaysView)(E)
            Row.CurrencyCode = P.CurrencyCode
            Dim Currency = Currencies.FirstOrDefault(Function(C) C.CurrencyCode = P.CurrencyCode)
            If Currency IsNot Nothing Then
                Row.CurrencyName = If(DisplayAlternateNames, Currency.CurrencyNameAlternate, Currency.CurrencyName)
                Row.CurrencyFormat = "#,##0." & New String("0"c, Currency.CurrencyDecimals)
            End If
            Row.ActualBasicSalary = If(P.ActualBasicSalary, 0)
            Row.WorkingDays = If(P.WorkingDays, 0)
            Row.YearActualBasicSalary = Year_.Sum(Function(X) If(X.ActualBasicSalary, 0))
            Row.YearWoringDays = Year_.Sum(Function(X) If(X.WorkingDays, 0))
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public MustInherit Class TimeKeepingBase

    ''' <summary>
    ''' The attendance cards: each attendance and leave record of the filter's employees in the
    ''' period, with the week day, its in and out times, the hours between them and the leave type.
    ''' </summary>
    Protected Function GetAttendanceCardDataSource() As List(Of Views.BuiltIn.TimeKeeping.AttendanceCard)
        Dim Numbers = GetFilterView().Select(Function(F) F.EmployeeNumber).ToList()
        Dim Employees = GetFilteredEmployeeEntities().Where(Function(E) Numbers.Contains(E.EmployeeNumber)).ToList()
        Dim Types = DataContext.Set(Of Entities.VacationType)().Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode).ToList()
        Return PeriodTKRecords(Employees).Select(Function(R)
                                                     Dim Hours As Decimal? = If(R.EndDate.HasValue, CDec(Math.Round((R.EndDate.Value - R.StartDate).TotalHours, 2)), CType(Nothing, Decimal?))
                                                     Dim VacationType = Types.FirstOrDefault(Function(V) V.VacationTypeCode = R.VacationTypeCode)
                                                     Return New Views.BuiltIn.TimeKeeping.AttendanceCard With {
                                                         .ClusterCode = R.ClusterCode, .PropertyCode = R.PropertyCode, .EmployeeNumber = R.EmployeeNumber,
                                                         .WeekDay = R.StartDate.DayOfWeek.ToString(), .VacationTypeCode = R.VacationTypeCode,
                                                         .VacationTypeName = If(VacationType Is Nothing, Nothing, VacationType.VacationTypeName),
                                                         .VacationTypeNameAlternate = If(VacationType Is Nothing, Nothing, VacationType.VacationTypeNameAlternate),
                                                         .DateIn = R.StartDate.Date, .TimeIn = R.StartDate.TimeOfDay,
                                                         .DateOut = If(R.EndDate.HasValue, R.EndDate.Value.Date, CType(Nothing, Date?)),
                                                         .TimeOut = If(R.EndDate.HasValue, R.EndDate.Value.TimeOfDay, CType(Nothing, TimeSpan?)),
                                                         .HourDiff = Hours, .NoOfHours = Hours,
                                                         .VacationHoursDiff = If(R.TransTypeCode = "L", Hours, CType(Nothing, Decimal?)),
                                                         .TKNotes = R.TKNotes, .TransTypeCode = R.TransTypeCode}
                                                 End Function).ToList()
    End Function

End Class

End Namespace
