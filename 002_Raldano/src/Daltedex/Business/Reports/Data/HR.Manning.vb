' Data method of the Daltedex manning breakdown report:
' the employees of the report's filter counted per grade, for the current staff, the pay month's joiners
' and the pay month's leavers, broken down by head count, gender, promotion, age group, service years
' and hire source.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports

Partial Public Class ManningBreakdownReport
    ''' <summary>
    ''' One row per group (current, joiners, leavers), record type, detail and grade with the number of
    ''' employees in it. Current staff are the employees of the filter paid in the pay month, joiners those
    ''' who started in it, leavers those whose termination (not reverted) is in it; a promotion is a posted
    ''' grade movement of the pay month. Ages and service years are counted at the pay month's last day.
    ''' </summary>
    Private Function GetManningBreakdownDS() As List(Of ManningBreakdownView)
        Dim Month = PayMonth
        Dim FirstDay = New Date(CInt(Month.Substring(3, 4)), CInt(Month.Substring(0, 2)), 1)
        Dim LastDay = FirstDay.AddMonths(1).AddDays(-1)
        Dim Filter = FilterView.Select(Function(F) F.EmployeeNumber).ToList()
        Dim Employees = DataContext.Set(Of Employee)().Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode).ToList().
                        Where(Function(E) Filter.Contains(E.EmployeeNumber)).ToList()
        Dim Paid = DataContext.Set(Of Entities.MonthlyPayroll)().Where(Function(MP) MP.ClusterCode = ClusterCode AndAlso MP.PropertyCode = PropertyCode AndAlso MP.PayMonth = Month).
                   Select(Function(MP) MP.EmployeeNumber).ToList()
        Dim Leaving = DataContext.Set(Of Entities.CareerTermination)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode AndAlso Not T.Reverted AndAlso T.PayMonth = Month).
                      Select(Function(T) T.EmployeeNumber).ToList()
        Dim Promoted = (From G In DataContext.Set(Of EmployeeMovementGrade)()
                        Join M In DataContext.Set(Of EmployeeMovement)() On G.ClusterCode Equals M.ClusterCode And G.MovementID Equals M.MovementID
                        Where M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode AndAlso M.Posted AndAlso M.PayMonth = Month
                        Select M.EmployeeNumber).ToList()
        Dim Grades = DataContext.Set(Of Grade)().Where(Function(G) G.ClusterCode = ClusterCode AndAlso G.PropertyCode = PropertyCode).ToList()
        Dim Groups As New List(Of Tuple(Of Grouptypes, List(Of Employee))) From {
            Tuple.Create(Grouptypes.Current, Employees.Where(Function(E) Paid.Contains(E.EmployeeNumber)).ToList()),
            Tuple.Create(Grouptypes.Joiners, Employees.Where(Function(E) E.StartDate >= FirstDay AndAlso E.StartDate <= LastDay).ToList()),
            Tuple.Create(Grouptypes.Leavers, Employees.Where(Function(E) Leaving.Contains(E.EmployeeNumber)).ToList())}
        Dim Years = Function(Since As Date) As Integer
                        Dim Count = LastDay.Year - Since.Year
                        If Since.AddYears(Count) > LastDay Then Count -= 1
                        Return Math.Max(Count, 0)
                    End Function
        Dim Band = Function(Value As Integer, Width As Integer) (Value \ Width * Width).ToString() & "-" & (Value \ Width * Width + Width - 1).ToString()
        Dim Details As New List(Of Tuple(Of Recordtypes, Func(Of Employee, String))) From {
            Tuple.Create(Recordtypes.HeadCount, New Func(Of Employee, String)(Function(E) Lexicon.GetLexiconText("HeadCount"))),
            Tuple.Create(Recordtypes.Gender, New Func(Of Employee, String)(Function(E) E.GenderCode)),
            Tuple.Create(Recordtypes.Promotion, New Func(Of Employee, String)(Function(E) If(Promoted.Contains(E.EmployeeNumber), Lexicon.GetLexiconText("Promotion"), Nothing))),
            Tuple.Create(Recordtypes.AgeGroup, New Func(Of Employee, String)(Function(E) Band(Years(E.BirthDate), 10))),
            Tuple.Create(Recordtypes.ServiceYears, New Func(Of Employee, String)(Function(E) Band(Years(E.StartDate), 5))),
            Tuple.Create(Recordtypes.HireSources, New Func(Of Employee, String)(Function(E) E.HireSourceCode))}
        Dim Rows As New List(Of ManningBreakdownView)
        For Each Group In Groups
            For Each Detail In Details
                For Each Cell In From E In Group.Item2
                                 Let DetailCode = Detail.Item2(E)
                                 Where DetailCode IsNot Nothing
                                 Group By DetailCode, E.GradeCode Into Count()
                                 Order By DetailCode, GradeCode
                    Dim GradeRow = Grades.FirstOrDefault(Function(G) G.GradeCode = Cell.GradeCode)
                    Rows.Add(New ManningBreakdownView With {
                        .ClusterCode = ClusterCode, .PropertyCode = PropertyCode,
                        .GradeCode = Cell.GradeCode,
                        .GradeName = If(GradeRow Is Nothing, Cell.GradeCode, If(DisplayAlternateNames, GradeRow.GradeNameAlternate, GradeRow.GradeName)),
                        .GroupCode = CInt(Group.Item1).ToString(), .GroupName = Lexicon.GetLexiconText(Group.Item1.ToString()),
                        .RecordCode = CInt(Detail.Item1).ToString(), .RecordName = Lexicon.GetLexiconText(Detail.Item1.ToString()),
                        .DetailCode = Cell.DetailCode, .DetailName = Cell.DetailCode, .Amount = Cell.Count})
                Next
            Next
        Next
        Return Rows
    End Function
End Class

End Namespace
