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

    ''' <summary>Gives the report its session (cluster, property, user, session) as the filter page does.</summary>
    Function Prepare(Of T As ReportBaseNew)(Report As T) As T
        Report.FilterCriteiraObj.CommonVeriables = New CommonVeriables With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .UserID = UserID, .SessionID = Session}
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
    ''' Runs the report as the viewer does: its data registered with the engine stand-in under each list's
    ''' row type name; returns the rows the engine holds for that name.
    ''' </summary>
    Function EngineRows(Report As ReportBaseNew, DataName As String) As List(Of Object)
        Dim Engine As New Stimulsoft.Report.StiReport()
        For Each DataList As IEnumerable In Report.getDatasource()
            Engine.RegData(DataList.GetType.GetGenericArguments()(0).Name, DataList)
        Next
        Dim Rows = Engine.GetRegisteredData(DataName)
        Return If(Rows Is Nothing, New List(Of Object), Rows.Cast(Of Object)().ToList())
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
