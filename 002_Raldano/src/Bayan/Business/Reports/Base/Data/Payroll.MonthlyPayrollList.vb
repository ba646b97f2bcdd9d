Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll

Namespace Bayan.Business.Reports

Partial Public Class MonthlyPayRollListReport

    ''' <summary>
    ''' One row per payroll record of the given months whose employee is in the filter: the employee's
    ''' names, unit, grade, occupation and currency, with the record's salary figures. Built in memory, so
    ''' callers can join it with other sources freely.
    ''' </summary>
    Public Function GetMonthlyPayrollListHelperView(MonthlyPayrolls As IQueryable(Of Entities.MonthlyPayroll), Employees As IQueryable(Of Entities.Employee), Occupations As IQueryable(Of Entities.Occupation), Grades As IQueryable(Of Entities.Grade), Filter As IQueryable(Of FilterView)) As IQueryable(Of MonthlyPayrollListHelperView)
        ' These are the employee numbers of the filter; payroll records of any other employee are
        ' dropped below.
        Dim Covered = Filter.Select(Function(F) F.EmployeeNumber).ToList()
        ' Every source is read into memory first, so the lookups below and the returned queryable
        ' run in memory and not against the database.
        Dim EmployeeList = Employees.ToList()
        Dim OccupationList = Occupations.ToList()
        Dim GradeList = Grades.ToList()
        ' Currencies are read from the data context for the whole cluster, not from a parameter.
        Dim Currencies = DataContext.Set(Of Entities.Currency)().Where(Function(C) C.ClusterCode = ClusterCode).ToList()
        Dim Result As New List(Of MonthlyPayrollListHelperView)
        ' Payroll records come in the order MonthlyPayrolls gives them; no sorting is applied
        ' here.
        For Each Payroll In MonthlyPayrolls.ToList().Where(Function(P) Covered.Contains(P.EmployeeNumber))
            Dim Employee = EmployeeList.FirstOrDefault(Function(E) E.EmployeeNumber = Payroll.EmployeeNumber)
            ' A payroll record with no matching employee in Employees produces no row, even when
            ' its number is in the filter.
            If Employee Is Nothing Then Continue For
            Dim Occupation = OccupationList.FirstOrDefault(Function(O) O.OccupationCode = Payroll.OccupationCode)
            Dim Grade = GradeList.FirstOrDefault(Function(G) G.GradeCode = Payroll.GradeCode)
            Dim Currency = Currencies.FirstOrDefault(Function(C) C.CurrencyCode = Payroll.CurrencyCode)
            ' The unit comes from the payroll record, or from the employee when the record has
            ' none. A missing occupation or grade leaves its names Nothing. A missing currency
            ' shows its code as the name, with 0 decimals and a format without decimal zeros. Each
            ' missing salary figure or day count becomes 0, so later sums never meet Nothing.
            Result.Add(New MonthlyPayrollListHelperView With {
                .ClusterCode = Payroll.ClusterCode,
                .PropertyCode = Payroll.PropertyCode,
                .EmployeeNumber = Payroll.EmployeeNumber,
                .PayMonth = Payroll.PayMonth,
                .EmployeeUnitID = If(Payroll.UnitID, Employee.UnitID),
                .EmployeeShortName = Employee.EmployeeShortName,
                .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                .EmployeeStandardName = Employee.EmployeeStandardName,
                .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                .EmployeeFullName = Employee.EmployeeFullName,
                .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                .NationalNumber = Employee.NationalNumber,
                .EmployeeTypeCode = Payroll.EmployeeTypeCode,
                .OccupationCode = Payroll.OccupationCode,
                .OccupationName = If(Occupation Is Nothing, Nothing, Occupation.OccupationName),
                .OccupationNameAlternate = If(Occupation Is Nothing, Nothing, Occupation.OccupationNameAlternate),
                .GradeCode = Payroll.GradeCode,
                .GradeName = If(Grade Is Nothing, Nothing, Grade.GradeName),
                .GradeNameAlternate = If(Grade Is Nothing, Nothing, Grade.GradeNameAlternate),
                .CurrencyCode = Payroll.CurrencyCode,
                .CurrencyName = If(Currency Is Nothing, Payroll.CurrencyCode, Currency.CurrencyName),
                .CurrencyNameAlternate = If(Currency Is Nothing, Nothing, Currency.CurrencyNameAlternate),
                .CurrencyDecimals = If(Currency Is Nothing, 0, Currency.CurrencyDecimals),
                .CurrencyFormat = "#,##0." & New String("0"c, If(Currency Is Nothing, 0, Currency.CurrencyDecimals)),
                .NetSalary = If(Payroll.NetSalary, 0),
                .BasicSalary = If(Payroll.BasicSalary, 0),
                .ActualBasicSalary = If(Payroll.ActualBasicSalary, 0),
                .TotalAllowances = If(Payroll.TotalAllowances, 0),
                .TotalInkindAllowances = If(Payroll.TotalInkindAllowances, 0),
                .GrossSalary = If(Payroll.GrossSalary, 0),
                .DueSalary = If(Payroll.DueSalary, 0),
                .TotalDeductions = If(Payroll.TotalDeductions, 0),
                .WorkingDays = If(Payroll.WorkingDays, 0)})
        Next
        ' The list is wrapped with AsQueryable, so any further LINQ on the result runs as LINQ to
        ' Objects over these rows.
        Return Result.AsQueryable()
    End Function

    ''' <summary>
    ''' The salary lines of the payroll list: per employee and pay month, head count, working days, basic,
    ''' actual basic and due salary, total allowances, gross salary, total deductions and net salary, each
    ''' a row of its record type (PayrollReportRecordType). Without decimals the amounts are rounded to
    ''' whole units; HideZeroColumns (non-zero) drops zero lines, HideZeroRecords drops the employee months
    ''' whose gross and net salary are both zero.
    ''' </summary>
    Public Function GetMonthlyPayRollAllSalariesDataSource(ShowDecimals As Boolean, ReportView As ReportType, HideZeroColumns As Integer, HideZeroRecords As Boolean) As List(Of MonthlyPayrollList.Payroll)
        ' The helper view joins the payrolls of ConsideredPayrollMonths with the property's
        ' employees, occupations and grades, limited to the report's FilterView. Only its
        ' in-memory rows are used from here on.
        Dim Rows = GetMonthlyPayrollListHelperView(FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths),
                                                   ST.GetEmployees(ClusterCode, PropertyCode, True), ST.GetOccupations(ClusterCode, PropertyCode),
                                                   ST.GetGrades(ClusterCode, PropertyCode), FilterView).ToList()
        Dim Result As New List(Of MonthlyPayrollList.Payroll)
        For Each Row In Rows
            ' HideZeroRecords tests the unrounded gross and net salary. A row with both at 0 is
            ' skipped whole; a row where only one of them is 0 is kept.
            If HideZeroRecords AndAlso Row.GrossSalary = 0 AndAlso Row.NetSalary = 0 Then Continue For
            ' Each employee month gives nine lines in this fixed order. HeadCount is always 1, so
            ' summing the HeadCount lines of a group counts its employee months.
            Dim Lines As New List(Of KeyValuePair(Of PayrollReportRecordType, Decimal)) From {
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.HeadCount, 1),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.WorkingDays, Row.WorkingDays),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.BasicSalary, Row.BasicSalary),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.ActualSalary, Row.ActualBasicSalary),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.DueSalary, Row.DueSalary),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.TotalAllownaces, Row.TotalAllowances),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.GrossSalary, Row.GrossSalary),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.TotalDeductions, Row.TotalDeductions),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.NetSalary, Row.NetSalary)}
            For Each Line In Lines
                ' AwayFromZero rounding turns 2.5 into 3 and -2.5 into -3, where the default
                ' banker's rounding would give 2 and -2.
                Dim Amount = If(ShowDecimals, Line.Value, Math.Round(Line.Value, 0, MidpointRounding.AwayFromZero))
                ' Any non-zero HideZeroColumns turns the zero test on. The test runs on the
                ' rounded amount, so with decimals hidden a line of 0.4 rounds to 0 and is
                ' dropped. The HeadCount line of 1 is never dropped.
                If HideZeroColumns <> 0 AndAlso Amount = 0 Then Continue For
                ' Every line copies the employee and currency fields of its row. RecordTypeName
                ' and RecordTypeNameAlternate both take the lexicon text of the record type's enum
                ' name.
                Result.Add(New MonthlyPayrollList.Payroll With {
                    .ClusterCode = Row.ClusterCode, .PropertyCode = Row.PropertyCode, .EmployeeNumber = Row.EmployeeNumber, .PayMonth = Row.PayMonth,
                    .EmployeeUnitID = Row.EmployeeUnitID,
                    .EmployeeShortName = Row.EmployeeShortName, .EmployeeShortNameAlternate = Row.EmployeeShortNameAlternate,
                    .EmployeeStandardName = Row.EmployeeStandardName, .EmployeeStandardNameAlternate = Row.EmployeeStandardNameAlternate,
                    .EmployeeFullName = Row.EmployeeFullName, .EmployeeFullNameAlternate = Row.EmployeeFullNameAlternate,
                    .CurrencyCode = Row.CurrencyCode, .CurrencyName = Row.CurrencyName, .CurrencyNameAlternate = Row.CurrencyNameAlternate,
                    .CurrencyDecimals = Row.CurrencyDecimals, .CurrencyFormat = Row.CurrencyFormat,
                    .RecordTypeCode = Line.Key,
                    .RecordTypeName = Lexicon.GetLexiconText(Line.Key.ToString()),
                    .RecordTypeNameAlternate = Lexicon.GetLexiconText(Line.Key.ToString()),
                    .Amount = Amount})
            Next
        Next
        Return Result
    End Function

End Class

End Namespace
