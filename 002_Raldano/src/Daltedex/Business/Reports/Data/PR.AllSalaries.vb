' Data method of the Daltedex monthly payroll sheets (the
' CPA monthly allowances by section reads it), written after the Bayan line's
' GetMonthlyPayRollAllSalariesDataSource: the salary lines of each employee month of the considered pay
' months, one row a record type.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports

Partial Public MustInherit Class DaltedexReportBase
    ''' <summary>
    ''' The salary lines of the employees in the filter: per employee and considered pay month, head count,
    ''' working days, basic, actual basic and due salary, total allowances, gross salary, total deductions
    ''' and net salary, each a row of its record type (PayrollReportRecordType) that also carries the
    ''' month's payroll values. Amounts are rounded to Decimals; HideZeroColumns drops zero lines,
    ''' HideZeroRecords the employee months whose gross and net salary are both zero; EmployeeStatus keeps
    ''' current ("C") and/or terminated ("T") employee months. ApplyEmployeeDetails fills the employee
    ''' names and unit levels (callers that add rows of their own fill them once over all rows).
    ''' </summary>
    Protected Function MonthlyPayRollAllSalariesDS(Decimals As Integer, ReportView As ReportType, HideZeroColumns As Boolean, HideZeroRecords As Boolean,
                                                   EmployeeStatus As List(Of String), ApplyEmployeeDetails As Boolean) As List(Of PayrollReportView)
        Dim Currencies = Helper.GetCurrencyView(DataContext, DisplayAlternateNames)
        Dim Result As New List(Of PayrollReportView)
        For Each MP In MonthlyPayRollInThreeLevelAdminUnits.OrderBy(Function(X) X.EmployeeNumber).ThenBy(Function(X) X.PayMonth.Substring(3) & X.PayMonth.Substring(0, 2))
            Dim Terminated = MP.Terminated.GetValueOrDefault()
            If Not ((EmployeeStatus.Contains("C") AndAlso Not Terminated) OrElse (EmployeeStatus.Contains("T") AndAlso Terminated)) Then Continue For
            If HideZeroRecords AndAlso MP.GrossSalary = 0 AndAlso MP.NetSalary = 0 Then Continue For
            Dim Currency = Currencies.FirstOrDefault(Function(C) C.CurrencyCode = MP.CurrencyCode)
            Dim Lines As New List(Of KeyValuePair(Of PayrollReportRecordType, Decimal)) From {
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.HeadCount, 1),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.WorkingDays, MP.WorkingDays),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.BasicSalary, MP.BasicSalary),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.ActualSalary, MP.ActualBasicSalary),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.DueSalary, MP.DueSalary),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.TotalAllownaces, MP.TotalAllowances),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.GrossSalary, MP.GrossSalary),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.TotalDeductions, MP.TotalDeductions),
                New KeyValuePair(Of PayrollReportRecordType, Decimal)(PayrollReportRecordType.NetSalary, MP.NetSalary)}
            For Each Line In Lines
                Dim Amount = Math.Round(Line.Value, Decimals, MidpointRounding.AwayFromZero)
                If HideZeroColumns AndAlso Amount = 0 Then Continue For
                Dim Row = RowFrom(Of PayrollReportView)(MP)
                Row.RecordTypeCode = Line.Key
                Row.RecordTypeName = Lexicon.GetLexiconText(Line.Key.ToString())
                Row.Amount = Amount
                If Currency IsNot Nothing Then Row.CurrencyName = Currency.CurrencyName : Row.CurrencyFormat = Currency.CurrencyFormat
                Result.Add(Row)
            Next
        Next
        If ApplyEmployeeDetails Then
            Dim HelperClass = GetEmployeeHelperClass(Result)
            HelperClass.ApplyThreeLevelView = True
            HelperClass.ApplyEmployeeName = True
            HelperClass.Execute()
        End If
        Return Result
    End Function
End Class

End Namespace
