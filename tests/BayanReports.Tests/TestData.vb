Imports System.IO
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Business.Reports
Imports Xunit

''' <summary>
''' A new SQLite database file for each test on the SQLite stand-in (stubs/SQLite, named in App.config),
''' with the rows every report's filter reads: property P1 of cluster C1 (in country US, its payroll setup's
''' master currency USD, its admin unit levels Department and Section), one admin unit, employee type "S"
''' that user 1 may view, and employees of that unit and type.
''' </summary>
Friend Module TestData

    Public Const Cluster As String = "C1"
    Public Const PropertyCode As String = "P1"
    Public Const UserID As Integer = 1
    Public Const Session As String = "S1"

    Function NewConnectionString() As String
        Dim DataFile As String = Path.Combine(Path.GetTempPath(), "raldano-brpt-" & Guid.NewGuid().ToString("N") & ".db")
        Return "metadata=res://*/BayanModel.csdl|res://*/BayanModel.ssdl|res://*/BayanModel.msl;" &
               "provider=System.Data.SQLite.EF6;provider connection string='data source=" & DataFile & "'"
    End Function

    ''' <summary>The property, unit 1, type "S" and the employees given ("000001:USD" = employee 000001 paid in USD), all of unit 1.</summary>
    Sub Seed(ConnStr As String, ParamArray Employees As String())
        Dim Rows As New List(Of Object) From {
            New Country With {.ClusterCode = Cluster, .CountryCode = "US", .CountryName = "United States", .NationalityName = "American", .LocalCurrencyCode = "USD"},
            New [Property] With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PropertyName = "Main", .CountryCode = "US"},
            New AdminUnitLevel With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .LevelNumber = 1, .LevelName = "Department"},
            New AdminUnitLevel With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .LevelNumber = 2, .LevelName = "Section"},
            New AdminUnit With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .UnitID = 1, .UnitCode = "U1", .UnitName = "Front Office"},
            New EmployeeType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeTypeCode = "S", .EmployeeTypeName = "Staff"},
            New UserEmployeeType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .UserID = UserID, .EmployeeTypeCode = "S", .HasViewRight = True, .CanViewSalaries = True},
            New Currency With {.ClusterCode = Cluster, .CurrencyCode = "USD", .CurrencyName = "Dollar", .CurrencyDecimals = 2},
            New PayrollSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MasterCurrencyCode = "USD"}}
        For Each Spec In Employees
            Dim Parts = Spec.Split(":"c)
            Rows.Add(New Employee With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = Parts(0), .EmployeeTypeCode = "S",
                                        .UnitID = 1, .EmployeeStateCode = "A", .GenderCode = "M", .CurrencyCode = If(Parts.Length > 1, Parts(1), "USD"),
                                        .EmployeeFullName = "Employee " & Parts(0), .EmployeeStandardName = "Employee " & Parts(0), .EmployeeShortName = "E" & Parts(0),
                                        .StartDate = #1/1/2020#, .BirthDate = #1/1/1990#, .StartBasicSalary = 1000D, .AttendanceRecord = True})
        Next
        Add(ConnStr, Rows.ToArray())
    End Sub

    Sub Add(ConnStr As String, ParamArray Rows As Object())
        Using Cxt As New BayanEntities(ConnStr)
            For Each Row In Rows
                Cxt.Set(Row.GetType()).Add(Row)
            Next
            Cxt.SaveChanges()
        End Using
    End Sub

    ''' <summary>
    ''' Opens the report's filter page: the session (cluster, property, user, session, lexicon), the report's
    ''' own options registered (InitializeFilterSelection) and the page's defaults set on them.
    ''' </summary>
    Function Prepare(Of T As ReportBaseNew)(Report As T) As T
        Report.FilterCriteiraObj.CommonVeriables = New CommonVeriables With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .UserID = UserID, .SessionID = Session, .Lexicon = New Lexicon()}
        Report.InitializeFilterSelection()
        Helper.SetDefaultOptionsValue(Report.FilterCriteiraObj, New Lexicon())
        Return Report
    End Function

    ''' <summary>Sets a date choice of the filter page (PayMonth, FromDate, ToDate, ...).</summary>
    Sub SetDate(Report As ReportBaseNew, Kind As DateSelectionEnum, Value As Object)
        Report.FilterCriteiraObj.DateSelectionList.RemoveAll(Function(D) D.Key = Kind)
        Report.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(Kind, Value))
    End Sub

    ''' <summary>The pay month and its first to last day, as the filter page sets them for a month's report.</summary>
    Sub SetMonth(Report As ReportBaseNew, Month As String)
        Dim First As New Date(CInt(Month.Substring(3)), CInt(Month.Substring(0, 2)), 1)
        SetDate(Report, DateSelectionEnum.PayMonth, Month)
        SetDate(Report, DateSelectionEnum.FromDate, First)
        SetDate(Report, DateSelectionEnum.ToDate, First.AddMonths(1).AddDays(-1))
    End Sub

    ''' <summary>A single value the filter page sets under its lexicon caption (e.g. "Year"): on the report's own option where it registered one, else added.</summary>
    Sub ChooseSingle(Report As ReportBaseNew, Caption As String, Value As String)
        Dim Description = New Lexicon().GetLexiconText(Caption)
        Dim Registered = Report.FilterCriteiraObj.OtherOptionsSelectionList.FirstOrDefault(Function(O) O.Description = Description)
        If Registered IsNot Nothing Then
            Registered.Value = Value
        Else
            Report.FilterCriteiraObj.OtherOptionsSelectionList.Add(New FilterSelection(Of OtherOptionsEnum)(OtherOptionsEnum.ComboBox, Value) With {.Description = Description})
        End If
    End Sub

    ''' <summary>Chooses one value of an "other option" the report registered (as the filter page's list does): the entry of the option's list (named by its enum) listing that key.</summary>
    Sub ChooseOther(Report As ReportBaseNew, Choice As [Enum])
        Dim Caption = Lexicon.GetLexicon(Choice.GetType().Name)
        Dim Key = Convert.ToInt32(Choice)
        For Each O In Report.FilterCriteiraObj.OtherOptionsSelectionList.OfType(Of DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String)))()
            If O.Description = Caption AndAlso O.DataSource IsNot Nothing AndAlso O.DataSource.Any(Function(I) I.Key = Key) Then O.Value = O.DataSource.First(Function(I) I.Key = Key).Value
        Next
    End Sub

    ''' <summary>A pay month's payroll of an employee of unit 1 and type "S" (income tax a tenth of the basic salary).</summary>
    Function PayrollRow(Number As String, Month As String, Currency As String, Basic As Decimal) As MonthlyPayroll
        Return New MonthlyPayroll With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = Month, .EmployeeNumber = Number, .UnitID = 1,
                                        .EmployeeTypeCode = "S", .CurrencyCode = Currency, .BasicSalary = Basic, .GrossSalary = Basic, .IncomeTax = Basic / 10D, .ExchangeRate = 1.0}
    End Function

    ''' <summary>A pay month ("MM/yyyy") of the property from its first to its last day, posted unless told.</summary>
    Function PayMonthRow(Month As String, Optional Posted As Boolean = True) As PayrollMonth
        Dim First As New Date(CInt(Month.Substring(3)), CInt(Month.Substring(0, 2)), 1)
        Return New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = Month, .FirstDate = First, .LastDate = First.AddMonths(1).AddDays(-1),
                                      .StartDate = First, .EndDate = First.AddMonths(1).AddDays(-1), .Posted = Posted}
    End Function

    ''' <summary>A deduction line of a pay month's payroll.</summary>
    Function DeductionRow(Number As String, Month As String, Code As String, Amount As Decimal) As MonthlyPayrollDeduction
        Return New MonthlyPayrollDeduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = Month, .EmployeeNumber = Number, .ForMonth = Month,
                                                 .DeductionCode = Code, .DeductionAmount = Amount, .TotalAmount = Amount}
    End Function

    ''' <summary>A list the filter page offers under its lexicon caption ("AL:Annual leave" = code and text), its first entry chosen as the page's defaults do.</summary>
    Sub OfferList(Report As ReportBaseNew, Caption As String, ParamArray Entries As String())
        Dim Items = Entries.Select(Function(E) New FilterSource(Of String, String) With {.Key = E.Split(":"c)(0), .Value = E.Split(":"c)(1)}).ToList()
        Helper.AddOtherOptionsToFilterCriteiraObj(Report.FilterCriteiraObj, Items, OtherOptionsEnum.ComboBox, New Lexicon().GetLexiconText(Caption))
        Helper.SetDefaultOptionsValue(Report.FilterCriteiraObj, New Lexicon())
    End Sub

    ''' <summary>Ticks options of the filter page's option list (ShowAllMenus, ...).</summary>
    Sub ChooseOptions(Report As ReportBaseNew, ParamArray Options As OptionsEnum())
        Report.FilterCriteiraObj.OptionsSelection.Value = Options.ToList()
    End Sub

    ''' <summary>
    ''' Runs the report as its page does: GenerateReport(), then the engine stand-in renders what it returns;
    ''' returns the rendered report.
    ''' </summary>
    Function Rendered(Report As ReportBaseNew) As Stimulsoft.Report.StiReport
        Dim Result = Report.GenerateReport()
        Assert.NotNull(Result)
        Result.Render()
        Assert.NotEmpty(Result.RenderedLines)
        Return Result
    End Function

    ''' <summary>The rows the rendered report holds under a data name.</summary>
    Function RenderedRows(Of T)(Report As ReportBaseNew, DataName As String) As List(Of T)
        Dim Rows = Rendered(Report).GetRegisteredData(DataName)
        Return If(Rows Is Nothing, New List(Of T), Rows.Cast(Of T)().ToList())
    End Function

End Module
