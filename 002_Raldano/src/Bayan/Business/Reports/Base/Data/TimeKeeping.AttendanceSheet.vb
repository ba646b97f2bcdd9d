Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports

Partial Public MustInherit Class BayanReportBase

    ''' <summary>
    ''' The legend of the attendance and vacation sheets: one line per vacation type used in the
    ''' attendance sheet, its symbol beside its name.
    ''' </summary>
    Public Function GetLegendDS() As List(Of LegendView)
        Return SheetVacationTypes().
            Where(Function(V) Not String.IsNullOrEmpty(V.VacationSymbol)).
            Select(Function(V) New LegendView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode,
                       .Legend = V.VacationSymbol & " : " & If(DisplayAlternateNames, V.VacationTypeNameAlternate, V.VacationTypeName)}).ToList()
    End Function

    ''' <summary>The property's vacation types that are in use and shown in the attendance sheet.</summary>
    Protected Function SheetVacationTypes() As List(Of Entities.VacationType)
        Return DataContext.Set(Of Entities.VacationType)().
            Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode And V.Used And V.UseInAttendanceSheet).
            OrderBy(Function(V) V.VacationTypeCode).ToList()
    End Function

    ''' <summary>
    ''' The employees of the filter whose state is one of the given ones (all when none is given);
    ''' with AttendanceOnly, only those who record attendance and are not left out of the sheet.
    ''' </summary>
    Protected Function GetSheetEmployees(EmployeeStatus As List(Of String), AttendanceOnly As Boolean) As List(Of Entities.Employee)
        Return GetFilteredEmployeeEntities().
            Where(Function(E) EmployeeStatus Is Nothing OrElse EmployeeStatus.Count = 0 OrElse EmployeeStatus.Contains(E.EmployeeStateCode)).
            Where(Function(E) Not AttendanceOnly OrElse (E.AttendanceRecord And Not E.ExcludeFromAttendanceSheet)).ToList()
    End Function

    ''' <summary>
    ''' The daily timekeeping rows of the employees in the period, one sheet row each: a vacation day
    ''' carries the vacation type's symbol and name (transaction type "V"), a worked day the hours
    ''' recorded (transaction type "A").
    ''' </summary>
    Protected Function GetSheetRows(Of T As {AttendanceSheetView, New})(FromDate As Date, ToDate As Date, Employees As List(Of Entities.Employee)) As List(Of T)
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim FirstDay = FromDate.Date
        Dim LastDay = ToDate.Date
        Dim Sheets = DataContext.Set(Of Entities.TKDailySheet)().
            Where(Function(S) S.ClusterCode = ClusterCode And S.PropertyCode = PropertyCode And S.TKDate >= FirstDay And S.TKDate <= LastDay And Numbers.Contains(S.EmployeeNumber)).
            ToList().OrderBy(Function(S) S.EmployeeNumber).ThenBy(Function(S) S.TKDate).ToList()
        Dim Types = DataContext.Set(Of Entities.VacationType)().Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode).ToList()
        Dim Rows As New List(Of T)
        For Each S In Sheets
            Dim Row = NewEmployeeRow(Of T)(Employees.First(Function(E) E.EmployeeNumber = S.EmployeeNumber))
            Row.EmployeeStatusCode = Row.EmployeeStateCode
            Row.TKDate = S.TKDate
            Row.TKDay = S.TKDate.Day.ToString()
            Row.dayname = S.TKDate.DayOfWeek.ToString()
            Row.ShiftCode = S.ShiftCode
            Row.VacationTypeCode = S.VacationTypeCode
            Row.ScheduledVacationTypeCode = S.ScheduledVacationTypeCode
            Row.ApprovedHours = S.ApprovedHours
            Row.TKHours = If(S.TKHours, 0)
            Row.DeductedHours = If(S.DeductedHours, 0)
            Row.OTHours = If(S.OTHours, 0)
            Row.LateArrivalHours = If(S.LateArrivalHours, 0)
            Row.SkipHours = If(S.SkipHours, 0)
            Row.EarlyDepartureHours = If(S.EarlyDepartureHours, 0)
            Row.ExtraHours = If(S.ExtraHours, 0)
            Row.LateDepartureHours = If(S.LateDepartureHours, 0)
            Row.EarlyArrivalHours = If(S.EarlyArrivalHours, 0)
            Row.ExtendedHours = If(S.ExtendedHours, 0)
            If String.IsNullOrEmpty(S.VacationTypeCode) Then
                Row.TransactionType = "A"
                Row.AttendanceType = "A"
                Row.Type = Row.TKHours
            Else
                Row.TransactionType = "V"
                Row.AttendanceType = "V"
                Row.Type = If(S.ApprovedHours, 0)
                Dim VacationType = Types.FirstOrDefault(Function(V) V.VacationTypeCode = S.VacationTypeCode)
                If VacationType IsNot Nothing Then
                    Row.VacationSymbol = VacationType.VacationSymbol
                    Row.VacationTypeName = If(DisplayAlternateNames, VacationType.VacationTypeNameAlternate, VacationType.VacationTypeName)
                End If
            End If
            Rows.Add(Row)
        Next
        Return WithNamesAndUnits(Rows)
    End Function

End Class

Partial Public MustInherit Class BayanTKSheetReportBase

    ''' <summary>The selection check of the base (Me(MultiSelectionArrays.X)), beside the sheet's own default property.</summary>
    Default Public ReadOnly Property TKDailySheet(ByVal MultiSelectionArray As MultiSelectionArrays) As Boolean
        Get
            Return SelectionConsidered(MultiSelectionArray)
        End Get
    End Property

    ''' <summary>The employee states the report's filter selects.</summary>
    Protected ReadOnly Property SelectedEmployeeStatus As List(Of String)
        Get
            Return Helper.GetEmployeeStatus(FilterCriteiraObj)
        End Get
    End Property

    ''' <summary>The timekeeping sheet rows of the period; with CheckAttendanceMode only employees who record attendance.</summary>
    Protected Function GetTKDailySheet(FromDate As Date, ToDate As Date, EmployeeStatus As List(Of String), CheckAttendanceMode As Boolean) As List(Of AttendanceSheetView)
        Return GetSheetRows(Of AttendanceSheetView)(FromDate, ToDate, GetSheetEmployees(EmployeeStatus, CheckAttendanceMode))
    End Function

    ''' <summary>The vacation types the attendance sheet shows.</summary>
    Protected Function GetUsedVacationTypes() As List(Of VacationTypesView)
        Return SheetVacationTypes().Select(Function(V) New VacationTypesView With {.VacationTypeCode = V.VacationTypeCode,
                   .VacationTypeName = If(DisplayAlternateNames, V.VacationTypeNameAlternate, V.VacationTypeName),
                   .VacationSymbol = V.VacationSymbol, .Accrued = V.Accrued}).ToList()
    End Function

    ''' <summary>The worked (non-vacation) days of the attendance-recording employees in the period.</summary>
    Protected Function GetGeneralAttendanceQry(FromDate As Date, ToDate As Date, EmployeeStatus As List(Of String)) As List(Of AttendanceSheetView)
        Return GetTKDailySheet(FromDate, ToDate, EmployeeStatus, True).Where(Function(R) R.TransactionType = "A").ToList()
    End Function

    ''' <summary>
    ''' The approved (debit) vacations of the sheet's period, one row per vacation day, for the
    ''' employees of the given states whose employee type the user may see, among the employees of
    ''' the timekeeping sheet (all of the filter when that list is empty).
    ''' </summary>
    Protected Function GetVacationsQry(EmployeeStatus As List(Of String), UserEmployeeTypesQry As IQueryable(Of Entities.UserEmployeeType), EmployeesInTKDailySheet As List(Of String)) As List(Of AttendanceSheetView)
        Dim FirstDay = FromDate.GetValueOrDefault(Date.Today).Date
        Dim LastDay = ToDate.GetValueOrDefault(FirstDay).Date
        Dim Types = If(UserEmployeeTypesQry Is Nothing, Nothing, UserEmployeeTypesQry.Select(Function(U) U.EmployeeTypeCode).ToList())
        Dim Employees = GetSheetEmployees(EmployeeStatus, False).
            Where(Function(E) Types Is Nothing OrElse Types.Contains(E.EmployeeTypeCode)).
            Where(Function(E) EmployeesInTKDailySheet Is Nothing OrElse EmployeesInTKDailySheet.Count = 0 OrElse EmployeesInTKDailySheet.Contains(E.EmployeeNumber)).ToList()
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim SheetTypes = SheetVacationTypes()
        Dim Vacations = DataContext.Set(Of Entities.EmployeeVacation)().
            Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode And Not V.Credit And Numbers.Contains(V.EmployeeNumber) And V.StartDate <= LastDay).ToList().
            Where(Function(V) V.EndDate.GetValueOrDefault(V.StartDate) >= FirstDay).ToList()
        Dim Rows As New List(Of AttendanceSheetView)
        For Each V In Vacations
            Dim VacationType = SheetTypes.FirstOrDefault(Function(X) X.VacationTypeCode = V.VacationTypeCode)
            If VacationType Is Nothing Then Continue For
            Dim Day = If(V.StartDate.Date < FirstDay, FirstDay, V.StartDate.Date)
            Dim EndDay = V.EndDate.GetValueOrDefault(V.StartDate).Date
            While Day <= EndDay AndAlso Day <= LastDay
                Dim Row = NewEmployeeRow(Of AttendanceSheetView)(Employees.First(Function(E) E.EmployeeNumber = V.EmployeeNumber))
                Row.EmployeeStatusCode = Row.EmployeeStateCode
                Row.TKDate = Day
                Row.TKDay = Day.Day.ToString()
                Row.dayname = Day.DayOfWeek.ToString()
                Row.VacationTypeCode = V.VacationTypeCode
                Row.VacationSymbol = VacationType.VacationSymbol
                Row.VacationTypeName = If(DisplayAlternateNames, VacationType.VacationTypeNameAlternate, VacationType.VacationTypeName)
                Row.TransactionType = "V"
                Row.AttendanceType = "V"
                Rows.Add(Row)
                Day = Day.AddDays(1)
            End While
        Next
        Return WithNamesAndUnits(Rows)
    End Function

    ''' <summary>
    ''' The attendance sheet details of the employees of the filter: each timekeeping day with its
    ''' start, end, working and subtractive hours; a blank sheet gives one empty row per employee and
    ''' day of the period instead.
    ''' </summary>
    Protected Function GetAttendanceSheetDetails(FromDate As Date, ToDate As Date, EmployeeStatus As List(Of String), FilterView As List(Of FilterView), PrintBlanckSheet As Boolean) As List(Of AttendanceSheetDetailsView)
        Dim Numbers = FilterView.Select(Function(F) F.EmployeeNumber).ToList()
        Dim Employees = GetSheetEmployees(EmployeeStatus, True).Where(Function(E) Numbers.Contains(E.EmployeeNumber)).ToList()
        If PrintBlanckSheet Then
            Dim Blank As New List(Of AttendanceSheetDetailsView)
            For Each E In Employees
                Dim Day = FromDate.Date
                While Day <= ToDate.Date
                    Dim Row = NewEmployeeRow(Of AttendanceSheetDetailsView)(E)
                    Row.EmployeeStatusCode = E.EmployeeStateCode
                    Row.TKDate = Day
                    Row.TKDay = Day.Day.ToString()
                    Row.dayname = Day.DayOfWeek.ToString()
                    Row.StringStartDate = Day.ToShortDateString()
                    Blank.Add(Row)
                    Day = Day.AddDays(1)
                End While
            Next
            Return WithNamesAndUnits(Blank)
        End If
        Dim Rows = GetSheetRows(Of AttendanceSheetDetailsView)(FromDate, ToDate, Employees)
        Dim FirstDay = FromDate.Date
        Dim LastDay = ToDate.Date
        Dim Sheets = DataContext.Set(Of Entities.TKDailySheet)().
            Where(Function(S) S.ClusterCode = ClusterCode And S.PropertyCode = PropertyCode And S.TKDate >= FirstDay And S.TKDate <= LastDay And Numbers.Contains(S.EmployeeNumber)).ToList()
        For Each Row In Rows
            Dim Sheet = Sheets.FirstOrDefault(Function(S) S.EmployeeNumber = Row.EmployeeNumber And S.TKDate = Row.TKDate)
            If Sheet Is Nothing Then Continue For
            Row.StringStartDate = If(Sheet.ArrivalTime.HasValue, Sheet.ArrivalTime.Value.ToString("HH:mm"), String.Empty)
            Row.EndDate = If(Sheet.DepartureTime.HasValue, Sheet.DepartureTime.Value.ToString("HH:mm"), String.Empty)
            Row.SubtractiveHours = Row.LateArrivalHours + Row.SkipHours + Row.EarlyDepartureHours
            Row.WorkingHours = Row.TKHours
        Next
        Return Rows
    End Function

    ''' <summary>The sheet details with working details: the detail rows together with the extra and overtime hours.</summary>
    Protected Function GetAttendanceSheetDetailsWithWorkingDetails() As List(Of AttendanceSheetDetailsView)
        Return AttendanceSheetDetailsQry(FromDate.Value, ToDate.Value, SelectedEmployeeStatus, GetFilterView().ToList(), False).
            Where(Function(R) R.WorkingHours <> 0 OrElse R.ExtraHours <> 0 OrElse R.OTHours <> 0 OrElse R.TransactionType = "V").ToList()
    End Function

    ''' <summary>The attendance sheet: the timekeeping rows and the approved vacations of the period.</summary>
    Protected Function GetAttendanceSheetQry() As List(Of AttendanceSheetView)
        Dim Sheet = TKDailySheet(FromDate.Value, ToDate.Value, SelectedEmployeeStatus, True)
        Dim InSheet = Sheet.Select(Function(R) R.EmployeeNumber & "|" & R.TKDate.ToString("yyyyMMdd")).ToList()
        Dim Vacations = VacationsQry(SelectedEmployeeStatus, Nothing, Nothing).
            Where(Function(V) Not InSheet.Contains(V.EmployeeNumber & "|" & V.TKDate.ToString("yyyyMMdd"))).ToList()
        Return Sheet.Concat(Vacations).OrderBy(Function(R) R.EmployeeNumber).ThenBy(Function(R) R.TKDate).ToList()
    End Function

    ''' <summary>
    ''' The discrepancy sheet: per day, the hours of the mode chosen (overtime, extra or subtractive
    ''' hours) in Type, only the days that have some.
    ''' </summary>
    Protected Function GetAttendanceSheetDiscrepancy() As List(Of AttendanceSheetView)
        Dim Mode = Helper.GetSelectedOtherOptionValue(Of AttendanceSheetMode)(FilterCriteiraObj)
        Dim Rows = TKDailySheet(FromDate.Value, ToDate.Value, SelectedEmployeeStatus, True)
        For Each R In Rows
            If Mode.Contains(AttendanceSheetMode.Overtime) Then
                R.Type = R.OTHours
            ElseIf Mode.Contains(AttendanceSheetMode.TotalExtraHours) Then
                R.Type = R.ExtraHours
            Else
                R.Type = R.LateArrivalHours + R.SkipHours + R.EarlyDepartureHours
            End If
            R.SheetMode = If(Mode.Count = 0, String.Empty, Mode.First.ToString())
        Next
        Return Rows.Where(Function(R) R.Type <> 0).ToList()
    End Function

    ''' <summary>The attendance sheet where every day shows its symbol (the vacation's, else "P" for a worked day).</summary>
    Protected Function GetAttendanceSheetWithSymbolsDS() As List(Of AttendanceSheetView)
        Dim Rows = GetAttendanceSheetQry()
        For Each R In Rows.Where(Function(X) String.IsNullOrEmpty(X.VacationSymbol) And X.TKHours > 0)
            R.VacationSymbol = "P"
        Next
        Return Rows
    End Function

    ''' <summary>The summary panel: per vacation type (and worked days), the number of days and hours of the sheet.</summary>
    Protected Function GetSummeryDS() As List(Of SummeryView)
        Dim Rows = GetAttendanceSheetQry()
        Dim Order = 0
        Return Rows.GroupBy(Function(R) New With {Key R.VacationTypeCode, Key R.VacationTypeName, Key R.TransactionType}).
            Select(Function(G)
                       Order += 1
                       Return New SummeryView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode,
                           .VacationTypeCode = G.Key.VacationTypeCode, .VacationTypeName = G.Key.VacationTypeName,
                           .TransactionType = G.Key.TransactionType, .AttendanceType = G.Key.TransactionType,
                           .Type = G.Count(), .ApprovedHours = G.Sum(Function(R) If(R.ApprovedHours, R.TKHours)), .OrderID = Order}
                   End Function).ToList()
    End Function

    ''' <summary>
    ''' The attendance sheet with the vacation balances: the sheet rows followed, per employee, by a
    ''' balance row for each accrued vacation type carrying the current balance in Type.
    ''' </summary>
    Protected Function GetAttendanceSheetWithBalancesDS() As List(Of AttendanceSheetView)
        Dim Rows = GetAttendanceSheetQry()
        Dim Employees = GetSheetEmployees(SelectedEmployeeStatus, True)
        Dim Numbers = Employees.Select(Function(E) E.EmployeeNumber).ToList()
        Dim Accrued = SheetVacationTypes().Where(Function(V) V.Accrued).ToList()
        Dim Codes = Accrued.Select(Function(V) V.VacationTypeCode).ToList()
        Dim Balances = DataContext.Set(Of Entities.EmployeeVacationBalance)().
            Where(Function(B) B.ClusterCode = ClusterCode And B.PropertyCode = PropertyCode And Numbers.Contains(B.EmployeeNumber) And Codes.Contains(B.VacationTypeCode)).ToList()
        Dim BalanceRows As New List(Of AttendanceSheetView)
        For Each B In Balances
            Dim Row = NewEmployeeRow(Of AttendanceSheetView)(Employees.First(Function(E) E.EmployeeNumber = B.EmployeeNumber))
            Dim VacationType = Accrued.First(Function(V) V.VacationTypeCode = B.VacationTypeCode)
            Row.VacationTypeCode = B.VacationTypeCode
            Row.VacationSymbol = VacationType.VacationSymbol
            Row.VacationTypeName = If(DisplayAlternateNames, VacationType.VacationTypeNameAlternate, VacationType.VacationTypeName)
            Row.TransactionType = "B"
            Row.Type = B.CurrentBalance
            BalanceRows.Add(Row)
        Next
        Return Rows.Concat(WithNamesAndUnits(BalanceRows)).ToList()
    End Function

End Class

End Namespace
