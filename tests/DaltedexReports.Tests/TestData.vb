Imports System.IO
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Business.Reports

''' <summary>
''' A new SQLite database file for each test on the SQLite stand-in (stubs/SQLite, named in App.config),
''' with the rows every report's filter reads: property P1 of cluster C1, one admin unit, one employee
''' type that user 1 may view, and employees of that unit and type.
''' </summary>
Friend Module TestData

    Public Const Cluster As String = "C1"
    Public Const PropertyCode As String = "P1"
    Public Const UserID As Integer = 1
    Public Const Session As String = "S1"

    Function NewConnectionString() As String
        Dim DataFile As String = Path.Combine(Path.GetTempPath(), "raldano-drpt-" & Guid.NewGuid().ToString("N") & ".db")
        Return "metadata=res://*/DaltedexModel.csdl|res://*/DaltedexModel.ssdl|res://*/DaltedexModel.msl;" &
               "provider=System.Data.SQLite.EF6;provider connection string='data source=" & DataFile & "'"
    End Function

    ''' <summary>The property, unit 1, type "S" (viewable by user 1) and the employees given, all of unit 1; TypeCode per employee.</summary>
    Sub Seed(ConnStr As String, ParamArray Employees As String())
        Dim Rows As New List(Of Object) From {
            New [Property] With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PropertyName = "Main"},
            New AdminUnit With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .UnitID = 1, .UnitCode = "U1", .UnitName = "Front Office", .UnitLevel = 1, .Active = True},
            New EmployeeType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeTypeCode = "S", .EmployeeTypeName = "Staff"},
            New EmployeeType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeTypeCode = "M", .EmployeeTypeName = "Management"},
            New UserEmployeeType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .UserID = UserID, .EmployeeTypeCode = "S", .CanViewSalaries = True}}
        For Each Spec In Employees
            ' "000001:S" = employee 000001 of type S
            Dim Parts = Spec.Split(":"c)
            Rows.Add(New Employee With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = Parts(0), .EmployeeTypeCode = Parts(1),
                                        .UnitID = 1, .EmployeeStateCode = "C", .GenderCode = "M", .CurrencyCode = "USD",
                                        .EmployeeFullName = "Employee " & Parts(0), .EmployeeStandardName = "Employee " & Parts(0), .EmployeeShortName = "E" & Parts(0),
                                        .StartDate = #1/1/2020#, .BirthDate = #1/1/1990#, .CurrentBasicSalary = 1000D})
        Next
        Add(ConnStr, Rows.ToArray())
    End Sub

    Sub Add(ConnStr As String, ParamArray Rows As Object())
        Using Cxt As New DaltedexEntities(ConnStr)
            For Each Row In Rows
                Cxt.Set(Row.GetType()).Add(Row)
            Next
            Cxt.SaveChanges()
        End Using
    End Sub

    ''' <summary>
    ''' As the report page does: gives the report its session (cluster, property, user, session, lexicon), then
    ''' has it register its choices (InitializeFilterSelection), which the test then fills.
    ''' </summary>
    Function Prepare(Of T As ReportBaseNew)(Report As T) As T
        Report.FilterCriteiraObj.CommonVeriables = New CommonVeriables With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .UserID = UserID, .SessionID = Session, .Lexicon = New Lexicon()}
        Report.InitializeFilterSelection()
        Return Report
    End Function

    ''' <summary>Sets a date choice of the filter page (FromDate, ToDate, ...).</summary>
    Sub SetDate(Report As ReportBaseNew, Kind As DateSelectionEnum, Value As Date)
        Report.FilterCriteiraObj.DateSelectionList.RemoveAll(Function(D) D.Key = Kind)
        Report.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(Kind, Value))
    End Sub

    ''' <summary>Sets the pay month ("MM/yyyy") of the filter page.</summary>
    Sub SetPayMonth(Report As ReportBaseNew, PayMonth As String)
        Report.FilterCriteiraObj.DateSelectionList.RemoveAll(Function(D) D.Key = DateSelectionEnum.PayMonth)
        Report.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, PayMonth))
    End Sub

    ''' <summary>
    ''' Runs the report as the report page does: GenerateReport() puts it together (template, data, variables,
    ''' processing method) and the engine stand-in renders it. Returns the rendered report.
    ''' </summary>
    Function Generate(Report As ReportBaseNew) As Stimulsoft.Report.StiReport
        Dim Engine = Report.GenerateReport()
        Engine.Render()
        Return Engine
    End Function

    ''' <summary>The rendered line that holds a text (Nothing where none does), as the stand-in prints it.</summary>
    Function RenderedLine(Engine As Stimulsoft.Report.StiReport, Text As String) As String
        Return Engine.RenderedLines.Select(Function(L) L.ToString()).FirstOrDefault(Function(L) L.Contains(Text))
    End Function

    ''' <summary>The rows the rendered report holds under a list name (a row type's name).</summary>
    Function EngineRows(Report As ReportBaseNew, DataName As String) As List(Of Object)
        Return RowsOf(Generate(Report), DataName)
    End Function

    ''' <summary>The rows a generated report holds under a list name.</summary>
    Function RowsOf(Engine As Stimulsoft.Report.StiReport, DataName As String) As List(Of Object)
        Dim Data = Engine.GetRegisteredData(DataName)
        Return If(Data Is Nothing, New List(Of Object), Data.Cast(Of Object)().ToList())
    End Function

    ''' <summary>A pay month posted (closed), as the months the page offers for a posted-month choice.</summary>
    Function Posted(Month As PayrollMonth) As PayrollMonth
        Month.Posted = True
        Return Month
    End Function

    ''' <summary>Chooses a value of an option the report offers with its list, as the filter page does: the list's text for that value.</summary>
    Sub ChooseOther(Report As ReportBaseNew, Choice As [Enum])
        Dim Caption = Lexicon.GetLexicon(Choice.GetType().Name)
        Dim Key = Convert.ToInt32(Choice)
        For Each O In Report.FilterCriteiraObj.OtherOptionsSelectionList.OfType(Of DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of Integer, String)))()
            If O.Description = Caption AndAlso O.DataSource IsNot Nothing AndAlso O.DataSource.Any(Function(I) I.Key = Key) Then O.Value = O.DataSource.First(Function(I) I.Key = Key).Value
        Next
    End Sub

    ''' <summary>The pay month ("MM/yyyy") from its first to its last day.</summary>
    Function Month(PayMonth As String) As PayrollMonth
        Dim First = Date.ParseExact(PayMonth, "MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        Return New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .FirstDate = First, .LastDate = First.AddMonths(1).AddDays(-1), .StartDate = First, .EndDate = First.AddMonths(1).AddDays(-1)}
    End Function

    ''' <summary>The dollar and the property's payroll setup naming it the master currency.</summary>
    Function Master() As Object()
        Return {Dollar(), New PayrollSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MasterCurrencyCode = "USD"}}
    End Function

    ''' <summary>Puts the property in country JO, whose local currency is the dollar (which the caller adds).</summary>
    Sub InCountry(ConnStr As String)
        Add(ConnStr, New Country With {.ClusterCode = Cluster, .CountryCode = "JO", .CountryName = "Jordan", .LocalCurrencyCode = "USD"})
        Using Cxt As New DaltedexEntities(ConnStr)
            Cxt.Set(Of [Property])().Single().CountryCode = "JO"
            Cxt.SaveChanges()
        End Using
    End Sub

    Function Dollar() As Currency
        Return New Currency With {.ClusterCode = Cluster, .CurrencyCode = "USD", .CurrencyName = "Dollar", .CurrencyDecimals = 2}
    End Function

    ''' <summary>Changes a stored employee.</summary>
    Sub Change(ConnStr As String, Number As String, Edit As Action(Of Employee))
        Using Cxt As New DaltedexEntities(ConnStr)
            Edit(Cxt.Set(Of Employee)().Single(Function(E) E.EmployeeNumber = Number))
            Cxt.SaveChanges()
        End Using
    End Sub

End Module
