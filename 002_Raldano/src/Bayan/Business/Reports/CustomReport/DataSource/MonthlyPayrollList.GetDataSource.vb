Imports Raldano.Bayan.Business.Reports.Views.Custom.Payroll

Namespace Bayan.Business.Reports.CustomReport.DataSource

    ' The data set of the custom monthly payroll list: its payroll, allowance, deduction and employer share
    ' lines per employee and month, grouped by GetPayroll, GetAllowances, GetDeductions and GetEmployer
    ' (Payroll.MonthlyPayrollList.vb), with the custom report's computed records (MonthlyPayrollList.ComputedRecords.vb).
    Partial Public Class MonthlyPayrollList
        Inherits Base.MonthlyPayroll

        ''' <summary>
        ''' Record type of the employer share lines, after the payroll record types (PayrollReportRecordType).
        ''' </summary>
        Private Const EmployerShareRecordType As Integer = 13

        ''' <summary>
        ''' Builds flat report lines: eight summary lines per payroll record, plus one line per
        ''' allowance, per deduction, and per non-zero employer share. Each kind is passed through
        ''' its grouping function, and the computed records are appended after them.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' CreatePayMonthList fills ConsideredPayrollMonths, which every fetch below reads, so
            ' it has to run first.
            CreatePayMonthList(PeriodEnum.ByPayMonth)
            ' Only the payroll records of the chosen employee states (current, terminated, ...) are listed.
            Dim Payrolls = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView).ToList().
                Where(Function(x) EmployeeStatus.Count = 0 OrElse (x.Employee IsNot Nothing AndAlso EmployeeStatus.Contains(x.Employee.EmployeeStateCode))).ToList()
            ' Allowances and deductions are fetched once for all employees and then matched to
            ' each payroll inside the loop.
            Dim Allowances = FunctionsModule.GetMonthlyPayrollAllowances(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView).ToList()
            Dim Deductions = FunctionsModule.GetMonthlyPayrollDeductions(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView).ToList()
            ' The deduction setups supply the names of deduction and employer share lines, because
            ' the lines below take them from here.
            Dim DeductionSetups = ST.GetDeductions(ClusterCode, PropertyCode).ToList()

            Dim PayrollLines As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            Dim AllowanceLines As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            Dim DeductionLines As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            Dim EmployerLines As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            ' Payroll records removed by the employee state filter are never visited, so their
            ' allowance and deduction lines are never emitted either.
            For Each Payroll In Payrolls
                ' A missing summary value becomes a zero line rather than being left out.
                PayrollLines.Add(NewLine(Payroll, PayrollReportRecordType.WorkingDays, Nothing, Nothing, Nothing, If(Payroll.WorkingDays, 0)))
                PayrollLines.Add(NewLine(Payroll, PayrollReportRecordType.BasicSalary, Nothing, Nothing, Nothing, If(Payroll.BasicSalary, 0)))
                PayrollLines.Add(NewLine(Payroll, PayrollReportRecordType.ActualSalary, Nothing, Nothing, Nothing, If(Payroll.ActualBasicSalary, 0)))
                PayrollLines.Add(NewLine(Payroll, PayrollReportRecordType.DueSalary, Nothing, Nothing, Nothing, If(Payroll.DueSalary, 0)))
                PayrollLines.Add(NewLine(Payroll, PayrollReportRecordType.TotalAllownaces, Nothing, Nothing, Nothing, If(Payroll.TotalAllowances, 0)))
                PayrollLines.Add(NewLine(Payroll, PayrollReportRecordType.GrossSalary, Nothing, Nothing, Nothing, If(Payroll.GrossSalary, 0)))
                PayrollLines.Add(NewLine(Payroll, PayrollReportRecordType.TotalDeductions, Nothing, Nothing, Nothing, If(Payroll.TotalDeductions, 0)))
                PayrollLines.Add(NewLine(Payroll, PayrollReportRecordType.NetSalary, Nothing, Nothing, Nothing, If(Payroll.NetSalary, 0)))
                ' Matching uses only employee number and pay month, since every list was already
                ' limited to one cluster and property.
                For Each Line In Allowances.Where(Function(x) x.EmployeeNumber = Payroll.EmployeeNumber And x.PayMonth = Payroll.PayMonth)
                    AllowanceLines.Add(NewLine(Payroll, PayrollReportRecordType.Allowance, Line.AllowanceCode,
                                               If(Line.Allowance Is Nothing, Nothing, Line.Allowance.AllowanceName),
                                               If(Line.Allowance Is Nothing, Nothing, Line.Allowance.AllowanceNameAlternate), If(Line.TotalAmount, 0)))
                Next
                For Each Line In Deductions.Where(Function(x) x.EmployeeNumber = Payroll.EmployeeNumber And x.PayMonth = Payroll.PayMonth)
                    ' A deduction code with no setup gives Nothing names through ?. instead of
                    ' failing. SingleOrDefault throws if two setups share a code.
                    Dim Setup = DeductionSetups.SingleOrDefault(Function(x) x.DeductionCode = Line.DeductionCode)
                    DeductionLines.Add(NewLine(Payroll, PayrollReportRecordType.Deducation, Line.DeductionCode, Setup?.DeductionName, Setup?.DeductionNameAlternate, If(Line.TotalAmount, 0)))
                    ' A null employer share counts as zero. A share of 0 or Nothing adds no line,
                    ' while a share of 12.5 adds a record type 13 line with 12.5.
                    If If(Line.EmployerShareAmount, 0) <> 0 Then
                        EmployerLines.Add(NewLine(Payroll, EmployerShareRecordType, Line.DeductionCode, Setup?.DeductionName, Setup?.DeductionNameAlternate, Line.EmployerShareAmount.Value))
                    End If
                Next
            Next

            Dim Result As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            ' Lines are appended in a fixed order: payroll, allowances, deductions, employer
            ' shares, then computed records.
            Result.AddRange(GetPayroll(PayrollLines))
            Result.AddRange(GetAllowances(AllowanceLines))
            Result.AddRange(GetDeductions(DeductionLines))
            Result.AddRange(GetEmployer(EmployerLines))
            Result.AddRange(GetComputedRecords())
            ' Zero lines are dropped where the filter hides zero records or zero columns.
            If HideZeroRecords Or HideZeroColumns Then Result = Result.Where(Function(x) x.Amount <> 0).ToList()
            ' When HideZeroRecords or HideZeroColumns is set, the list holds only non-zero
            ' amounts.
            Return Result
        End Function

        ''' <summary>
        ''' Copies the payroll keys and codes into a report line and adds names only from
        ''' navigations that are loaded. RecordTypeName and RecordTypeNameAlternate both get the
        ''' enum member's name; for a value with no matching member, ToString gives its digits.
        ''' CanViewSalaries is always True on these lines.
        ''' </summary>
        Private Function NewLine(Payroll As Entities.MonthlyPayroll, RecordTypeCode As Integer, DetailCode As String, DetailName As String, DetailNameAlternate As String, Amount As Decimal) As Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll
            Dim Line As New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll With {
                .ClusterCode = Payroll.ClusterCode,
                .PropertyCode = Payroll.PropertyCode,
                .EmployeeNumber = Payroll.EmployeeNumber,
                .PayMonth = Payroll.PayMonth,
                .EmployeeUnitID = If(Payroll.UnitID, 0),
                .GradeCode = Payroll.GradeCode,
                .OccupationCode = Payroll.OccupationCode,
                .EmployeeTypeCode = Payroll.EmployeeTypeCode,
                .CurrencyCode = Payroll.CurrencyCode,
                .RecordTypeCode = RecordTypeCode,
                .RecordTypeName = CType(RecordTypeCode, PayrollReportRecordType).ToString(),
                .RecordTypeNameAlternate = CType(RecordTypeCode, PayrollReportRecordType).ToString(),
                .DetailCode = DetailCode,
                .DetailName = DetailName,
                .DetailNameAlternate = DetailNameAlternate,
                .Amount = Amount,
                .CanViewSalaries = True}
            ' Without a loaded Employee, the name, state, date and salary fields keep their
            ' defaults.
            If Payroll.Employee IsNot Nothing Then
                With Payroll.Employee
                    Line.EmployeeShortName = .EmployeeShortName
                    Line.EmployeeStandardName = .EmployeeStandardName
                    Line.EmployeeFullName = .EmployeeFullName
                    Line.EmployeeShortNameAlternate = .EmployeeShortNameAlternate
                    Line.EmployeeStandardNameAlternate = .EmployeeStandardNameAlternate
                    Line.EmployeeFullNameAlternate = .EmployeeFullNameAlternate
                    Line.EmployeeStateCode = .EmployeeStateCode
                    Line.Archived = .Archived
                    Line.StartDate = .StartDate
                    Line.StartBasicSalary = .StartBasicSalary
                    Line.CurrentBasicSalary = .CurrentBasicSalary
                End With
            End If
            ' In a single-line If, every statement after Then that is joined by colons runs only
            ' when the condition holds, so both grade names are set together.
            If Payroll.Grade IsNot Nothing Then Line.GradeName = Payroll.Grade.GradeName : Line.GradeNameAlternate = Payroll.Grade.GradeNameAlternate
            If Payroll.Occupation IsNot Nothing Then Line.OccupationName = Payroll.Occupation.OccupationName : Line.OccupationNameAlternate = Payroll.Occupation.OccupationNameAlternate
            If Payroll.EmployeeType IsNot Nothing Then Line.EmployeeTypeName = Payroll.EmployeeType.EmployeeTypeName : Line.EmployeeTypeNameAlternate = Payroll.EmployeeType.EmployeeTypeNameAlternate
            ' The currency's decimals and format string go with each line, so amounts can be
            ' formatted per currency.
            If Payroll.Currency IsNot Nothing Then
                Line.CurrencyName = Payroll.Currency.CurrencyName
                Line.CurrencyNameAlternate = Payroll.Currency.CurrencyNameAlternate
                Line.CurrencyDecimals = Payroll.Currency.CurrencyDecimals
                Line.CurrencyFormat = Payroll.Currency.FormatString
            End If
            Return Line
        End Function
    End Class
End Namespace
