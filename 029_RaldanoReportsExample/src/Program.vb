' The reports' example: runs a named report of either line on a SQLite database file for a pay month, with
' the session and the pay month set as the report page would set them, calls GenerateReport() and Render()
' and prints the lines the report engine stand-in rendered.
'   Raldano.ReportsExample.exe Bayan|Daltedex ReportClass database.db MM/yyyy|- [cluster property user]
' ("-" sets no pay month: a report that needs one refuses with its own exception).
Imports B = Raldano.Bayan.Business.Reports
Imports D = Raldano.Daltedex.Business.Reports
Imports Stimulsoft.Report

Module Program

    Function Main(ByVal Args As String()) As Integer
        If Args.Length <> 4 AndAlso Args.Length <> 7 Then
            Console.Error.WriteLine("usage: Raldano.ReportsExample.exe Bayan|Daltedex ReportClass database.db MM/yyyy|- [cluster property user]")
            Return 2
        End If
        Dim Model = If(Args(0) = "Bayan", "BayanModel", "DaltedexModel")
        Dim ConnStr = "metadata=res://*/" & Model & ".csdl|res://*/" & Model & ".ssdl|res://*/" & Model & ".msl;" &
                      "provider=System.Data.SQLite.EF6;provider connection string='data source=" & IO.Path.GetFullPath(Args(2)) & "'"
        Dim Cluster = If(Args.Length = 7, Args(4), "C1")
        Dim PropertyCode = If(Args.Length = 7, Args(5), "P1")
        Dim UserID = If(Args.Length = 7, CInt(Args(6)), 1)
        Dim FirstDay As Date? = Nothing
        If Args(3) <> "-" Then FirstDay = Date.ParseExact(Args(3), "MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        Dim Report As StiReport
        Try
            If Args(0) = "Bayan" Then
                Report = RunBayan(Args(1), ConnStr, Cluster, PropertyCode, UserID, Args(3), FirstDay)
            ElseIf Args(0) = "Daltedex" Then
                Report = RunDaltedex(Args(1), ConnStr, Cluster, PropertyCode, UserID, Args(3), FirstDay)
            Else
                Console.Error.WriteLine("The line is Bayan or Daltedex.")
                Return 2
            End If
        Catch ex As Raldano.Core.ExceptionsBase
            ' A refusal of the report (a filter it doesn't accept, ...): its own exception.
            Console.Error.WriteLine("Refused: " & ex.GetType().FullName & " " & ex.ErrorNo)
            Return 1
        End Try
        Report.Render()
        Console.WriteLine("Report " & Report.ReportName)
        For Each Line In Report.RenderedLines
            Console.WriteLine(Line.ToString())
        Next
        Return 0
    End Function

    Private Function RunBayan(ByVal Name As String, ByVal ConnStr As String, ByVal Cluster As String, ByVal PropertyCode As String,
                              ByVal UserID As Integer, ByVal PayMonth As String, ByVal FirstDay As Date?) As StiReport
        Dim ReportType = GetType(B.ReportBaseNew).Assembly.GetType("Raldano.Bayan.Business.Reports." & Name, True)
        ' New XReport(connStr, Source), or New XReport(connStr) where the report takes no source (the free selections).
        Dim Report = CType(If(ReportType.GetConstructor({GetType(String), GetType(B.SourceEnum)}) Is Nothing,
                              Activator.CreateInstance(ReportType, ConnStr), Activator.CreateInstance(ReportType, ConnStr, B.SourceEnum.None)), B.ReportBaseNew)
        Dim Filter = Report.FilterCriteiraObj
        Filter.CommonVeriables = New B.CommonVeriables With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .UserID = UserID,
                                                             .SessionID = Guid.NewGuid().ToString("N"), .Lexicon = New B.Lexicon()}
        Report.InitializeFilterSelection()
        B.Helper.SetDefaultOptionsValue(Filter, New B.Lexicon())
        ' The pay month and its first to last day, as the page's date choices give them.
        If FirstDay.HasValue Then
            For Each Choice In {B.DateSelectionEnum.PayMonth, B.DateSelectionEnum.PayMonthFrom, B.DateSelectionEnum.PayMonthTo,
                                B.DateSelectionEnum.FromDate, B.DateSelectionEnum.ToDate}
                Filter.DateSelectionList.RemoveAll(Function(S) S.Key = Choice)
                Dim Value As Object = If(Choice = B.DateSelectionEnum.FromDate, FirstDay.Value, If(Choice = B.DateSelectionEnum.ToDate, FirstDay.Value.AddMonths(1).AddDays(-1), PayMonth))
                Filter.DateSelectionList.Add(New B.FilterSelection(Of B.DateSelectionEnum)(Choice, Value))
            Next
        End If
        Return Report.GenerateReport()
    End Function

    Private Function RunDaltedex(ByVal Name As String, ByVal ConnStr As String, ByVal Cluster As String, ByVal PropertyCode As String,
                                 ByVal UserID As Integer, ByVal PayMonth As String, ByVal FirstDay As Date?) As StiReport
        Dim ReportType = GetType(D.ReportBaseNew).Assembly.GetType("Raldano.Daltedex.Business.Reports." & Name, True)
        ' New XReport(connStr, Source), or New XReport(connStr) where the report takes no source (the free selections).
        Dim Report = CType(If(ReportType.GetConstructor({GetType(String), GetType(D.SourceEnum)}) Is Nothing,
                              Activator.CreateInstance(ReportType, ConnStr), Activator.CreateInstance(ReportType, ConnStr, D.SourceEnum.None)), D.ReportBaseNew)
        Dim Filter = Report.FilterCriteiraObj
        Filter.CommonVeriables = New D.CommonVeriables With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .UserID = UserID,
                                                             .SessionID = Guid.NewGuid().ToString("N"), .Lexicon = New D.Lexicon()}
        Report.InitializeFilterSelection()
        ' The page's defaults, as Bayan's Helper.SetDefaultOptionsValue sets them: the first sort group and sorting, and
        ' the first entry of the employee statuses (current) and of the report view (detailed), which the Daltedex page
        ' keeps as the entry's text.
        If Filter.SortGroupSelectionOption.DataSource IsNot Nothing Then Filter.SortGroupSelectionOption.Value = 1
        If Filter.SortingSelectionOption.DataSource IsNot Nothing Then Filter.SortingSelectionOption.Value = Filter.SortingSelectionOption.DataSource.First().Key
        For Each Choice In Filter.OtherOptionsSelectionList.OfType(Of D.DataSourceSelection(Of D.OtherOptionsEnum, KeyValuePair(Of Integer, String)))()
            If (Choice.Type = D.OtherOptionsEnum.EmployeeStatuses OrElse Choice.Type = D.OtherOptionsEnum.ReportView) AndAlso Choice.DataSource IsNot Nothing AndAlso
               Choice.DataSource.Any(Function(I) I.Key = 1) Then Choice.Value = Choice.DataSource.First(Function(I) I.Key = 1).Value
        Next
        ' The pay month and its first to last day, as the page's date choices give them.
        If FirstDay.HasValue Then
            For Each Choice In {D.DateSelectionEnum.PayMonth, D.DateSelectionEnum.PayMonthFrom, D.DateSelectionEnum.PayMonthTo,
                                D.DateSelectionEnum.FromDate, D.DateSelectionEnum.ToDate}
                Filter.DateSelectionList.RemoveAll(Function(S) S.Key = Choice)
                Dim Value As Object = If(Choice = D.DateSelectionEnum.FromDate, FirstDay.Value, If(Choice = D.DateSelectionEnum.ToDate, FirstDay.Value.AddMonths(1).AddDays(-1), PayMonth))
                Filter.DateSelectionList.Add(New D.FilterSelection(Of D.DateSelectionEnum)(Choice, Value))
            Next
        End If
        Return Report.GenerateReport()
    End Function

End Module
