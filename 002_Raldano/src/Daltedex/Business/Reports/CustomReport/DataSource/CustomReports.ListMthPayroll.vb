Imports Raldano.Daltedex.Business.Reports.Views.Custom
Imports Raldano.Daltedex.Business.Reports.Views.Custom.Payroll


Namespace Daltedex.Business.Reports.CustomReport.DataSource
    Partial Public Class MonthlyPayrollList

        Inherits Base.MonthlyPayroll

        ''' <summary>
        ''' Inside GetMonthlyPayRollAllSalariesDataSource these three fields are hidden by
        ''' parameters of the same names, so that method reads the arguments and not the fields.
        ''' </summary>
        Private HideZeroColumns As Boolean
        Private HideZeroRecords As Boolean
        ''' <summary>
        ''' The field and the parameter share the name of their enum type, so an expression such as
        ''' ReportType.Summarized still reaches the enum member. Inside the method, the left side of
        ''' that comparison is the parameter, since the parameter hides this field.
        ''' </summary>
        Private ReportType As ReportType

        ''' <summary>
        ''' Returns one flat list holding a row per employee per measure, grouped by measure rather
        ''' than by employee. PayRollSheet only changes the captions, and ReportType only decides
        ''' whether head count rows are added.
        ''' </summary>
        Function GetMonthlyPayRollAllSalariesDataSource(HideZeroColumns As Boolean, HideZeroRecords As Boolean, ReportType As ReportType, PayRollSheet As Boolean) As List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            ' Single words are fetched next to the combined captions because a payroll sheet
            ' splits each caption over two lines joined by vbCrLf, while a list uses the one-line
            ' form.
            Dim Working As String = Lexicon.GetLexiconText("Working")
            ' Days is used only in the two-line working days caption, where it follows Working
            ' after a line break. Nothing else in the method reads it.
            Dim Days As String = Lexicon.GetLexiconText("Days")
            ' Head and Count are read only when the report is both summarized and built as a
            ' payroll sheet, because head count rows are added for no other report type.
            Dim Head As String = Lexicon.GetLexiconText("Head")
            Dim Count As String = Lexicon.GetLexiconText("Count")
            ' Salary is the second line of five payroll sheet captions: basic, actual basic, due,
            ' gross and net salary. Each of them puts its own word above it, so changing this one
            ' entry changes all five two-line headings.
            Dim Basic As String = Lexicon.GetLexiconText("Basic")
            Dim Salary As String = Lexicon.GetLexiconText("Salary")
            Dim ActualBasic As String = Lexicon.GetLexiconText("ActualBasic")
            Dim Due As String = Lexicon.GetLexiconText("Due")
            Dim Gross As String = Lexicon.GetLexiconText("Gross")
            Dim Net As String = Lexicon.GetLexiconText("Net")
            ' Total is shared the same way by the allowances and deductions captions. On a payroll
            ' sheet they read Total, a line break, then Allowances or Deductions.
            Dim Total As String = Lexicon.GetLexiconText("Total")
            Dim Allowances As String = Lexicon.GetLexiconText("Allowances")
            ' Deductions appears only in the two-line deductions caption. The one-line form comes
            ' from the separate TotalDeductions entry, not from joining Total and Deductions.
            Dim Deductions As String = Lexicon.GetLexiconText("Deductions")
            Dim Paid As String = Lexicon.GetLexiconText("Paid")
            Dim Leaves As String = Lexicon.GetLexiconText("Leaves")
            ' The one-line captions from here on are their own lexicon entries, not the single
            ' words joined together, so their wording can differ from the two-line form. Each one
            ' used below appears only on the False branch of PayRollSheet.
            Dim WorkingDays As String = Lexicon.GetLexiconText("WorkingDays")
            Dim HeadCount As String = Lexicon.GetLexiconText("HeadCount")
            Dim BasicSalary As String = Lexicon.GetLexiconText("BasicSalary")
            Dim ActualBasicSalary As String = Lexicon.GetLexiconText("ActualBasicSalary")
            Dim DueSalary As String = Lexicon.GetLexiconText("DueSalary")
            Dim GrossSalary As String = Lexicon.GetLexiconText("GrossSalary")
            Dim NetSalary As String = Lexicon.GetLexiconText("NetSalary")
            Dim TotalAllowances As String = Lexicon.GetLexiconText("TotalAllowances")
            Dim TotalDeductions As String = Lexicon.GetLexiconText("TotalDeductions")
            Dim PaidLeaves As String = Lexicon.GetLexiconText("PaidLeaves")
            ' These values go into RecordTypeCode and tell the measures apart. DetailCode is empty
            ' in every row and DetailName depends on PayRollSheet, so the code is the only stable
            ' key per measure. Their numeric order does not match the order in which rows are
            ' appended.
            Const EmpsCount As Int32 = 1
            ' Working days use code 2 even though their rows are appended first. Code that groups
            ' or sorts on RecordTypeCode must not assume the code matches a row's position in the
            ' returned list.
            Const WorkingDaysReportCode As Int32 = 2
            Const BasicSalaryReportCode As Int32 = 3
            Const ActualBasicSalaryReportCode As Int32 = 4
            Const DueSalaryReportCode As Int32 = 5
            ' Sorting the returned rows by RecordTypeCode would give head count (1), working days
            ' (2), basic (3), actual basic (4), due (5), allowances (8), gross (9), deductions
            ' (11) and net (12). The only change from the append order is that head count moves
            ' from last to first.
            Const GrossSalaryReportCode As Int32 = 9
            Const NetSalaryReportCode As Int32 = 12
            ' Allowances at 8 sit between due at 5 and gross at 9, and deductions at 11 sit
            ' between gross and net at 12. This matches the place each list takes in the appends.
            Const TotalAllowancesReportCode As Int32 = 8
            Const TotalDeductionsReportCode As Int32 = 11
            Const PaidLeavesReportCode As Int32 = 6


            ' Payroll records are read for the current ClusterCode, PropertyCode and
            ' ConsideredPayrollMonths. Employees, grades and occupations below use the same
            ' cluster and property codes.
            Dim MonthlyPayrolls = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths)

            ' None of these three lookups is given ConsideredPayrollMonths. The months reach the
            ' report only through MonthlyPayrolls, which is loaded with them just above.
            Dim Employees = ST.GetEmployees(ClusterCode, PropertyCode, True)
            ' Grades and Occupations are not read anywhere else in this method. They serve only as
            ' input to GetMonthlyPayrollListHelperView, together with the payroll records, the
            ' employees and FilterView.
            Dim Grades = ST.GetGrades(ClusterCode, PropertyCode)
            Dim Occupations = ST.GetOccupations(ClusterCode, PropertyCode)


            ' Only employees in this result can appear in the report. The zero-record filter below
            ' can narrow the set further but never widen it.
            Dim MonthlyPayrollList = GetMonthlyPayrollListHelperView(MonthlyPayrolls, Employees, Occupations, Grades, FilterView)

            ' When HideZeroRecords is set, an employee is kept only if net salary or total
            ' deductions is non-zero, and no other amount is checked. For example, gross 1000 with
            ' deductions 1000 and net 0 is kept. Basic 500 with net 0 and deductions 0 is dropped,
            ' along with all its rows. When the flag is off, every employee passes.
            Dim MonthlyPayrollListConsideringZeroRecords = (From Employee In MonthlyPayrollList
                                                            Where If(HideZeroRecords, _
                                                                     Employee.NetSalary <> 0D Or Employee.TotalDeductions <> 0D, _
                                                                     True)).ToList


            ' There is one list per measure, all filled in the same loop, so the appends below can
            ' place every row of one measure before the next measure starts.
            Dim MonthlyPayrollAllCount As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            ' On each pass of the loop, the working days, basic, actual basic, due, allowances,
            ' gross, deductions and net lists each receive exactly one row per kept employee. So
            ' they all end with the same length and the same employee sequence.
            Dim BasicSalaryresult As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            Dim ActualBasicSalaryresult As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            Dim DueSalaryresult As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            Dim TotalAllowancesresult As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            Dim GrossSalaryresult As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            Dim Deductionsresult As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            Dim NetSalaryresult As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            Dim Workingdaysresult As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)
            Dim Leavesresult As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)

            ' This list is built only after the loop, by appending whole measure lists one after
            ' another. When HideZeroColumns is off it is returned as is, so the caller gets this
            ' same instance rather than a copy.
            Dim MonthlyPayrollListDataSource As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)


            ' Each kept employee adds eight rows, or nine in a summarized report. All rows copy
            ' the same name, unit, month and currency fields and differ only in Amount,
            ' RecordTypeCode and DetailName.
            For Each Employee In MonthlyPayrollListConsideringZeroRecords
                ' Head count rows exist only in the summarized report. Each carries Amount 1, so
                ' summing them gives the number of employees that passed the zero-record filter.
                ' For example, three kept employees give three rows and a total of 3.
                If ReportType = ReportType.Summarized Then
                    ' On a payroll sheet the caption is Head, a line break and Count; otherwise it
                    ' is the HeadCount entry. Currency fields are copied here too, so every row of
                    ' the result carries the same set of fields whatever its measure.
                    MonthlyPayrollAllCount.Add(New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll() With {
                                                .ClusterCode = Employee.ClusterCode,
                                                .PropertyCode = Employee.PropertyCode,
                                                .EmployeeNumber = Employee.EmployeeNumber,
                                                .EmployeeShortName = Employee.EmployeeShortName,
                                                .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                .EmployeeStandardName = Employee.EmployeeStandardName,
                                                .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                .EmployeeFullName = Employee.EmployeeFullName,
                                                .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                .EmployeeUnitID = Employee.EmployeeUnitID,
                                                .Amount = 1,
                                                .PayMonth = Employee.PayMonth,
                                                .CurrencyCode = Employee.CurrencyCode,
                                                .CurrencyName = Employee.CurrencyName,
                                                .CurrencyNameAlternate = Employee.CurrencyNameAlternate,
                                                .CurrencyDecimals = Employee.CurrencyDecimals,
                                                .RecordTypeCode = EmpsCount,
                                                .DetailCode = "",
                                                .DetailName = If(PayRollSheet, (Head + vbCrLf + Count), HeadCount)})
                End If
                ' Working days are stored in Amount like the money values, so these rows also
                ' carry the employee's currency fields even though they hold a day count.
                Workingdaysresult.Add(New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll() With {
                                                .ClusterCode = Employee.ClusterCode,
                                                .PropertyCode = Employee.PropertyCode,
                                                .EmployeeNumber = Employee.EmployeeNumber,
                                                .EmployeeShortName = Employee.EmployeeShortName,
                                                .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                .EmployeeStandardName = Employee.EmployeeStandardName,
                                                .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                .EmployeeFullName = Employee.EmployeeFullName,
                                                .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                .EmployeeUnitID = Employee.EmployeeUnitID,
                                                .Amount = Employee.WorkingDays,
                                                .PayMonth = Employee.PayMonth,
                                                .CurrencyCode = Employee.CurrencyCode,
                                                .CurrencyName = Employee.CurrencyName,
                                                .CurrencyNameAlternate = Employee.CurrencyNameAlternate,
                                                .CurrencyDecimals = Employee.CurrencyDecimals,
                                                .RecordTypeCode = WorkingDaysReportCode,
                                                .DetailCode = "",
                                                .DetailName = If(PayRollSheet, (Working + vbCrLf + Days), WorkingDays)})


                ' Basic salary rows take Employee.BasicSalary with code 3. For example, an
                ' employee with basic 500 on a payroll sheet gets Amount 500 and a caption of
                ' Basic and Salary on two lines. In a list, the caption is the BasicSalary entry
                ' instead.
                BasicSalaryresult.Add(New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll() With {
                                                .ClusterCode = Employee.ClusterCode,
                                                .PropertyCode = Employee.PropertyCode,
                                                .EmployeeNumber = Employee.EmployeeNumber,
                                                .EmployeeShortName = Employee.EmployeeShortName,
                                                .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                .EmployeeStandardName = Employee.EmployeeStandardName,
                                                .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                .EmployeeFullName = Employee.EmployeeFullName,
                                                .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                .EmployeeUnitID = Employee.EmployeeUnitID,
                                                .Amount = Employee.BasicSalary,
                                                .PayMonth = Employee.PayMonth,
                                                .CurrencyCode = Employee.CurrencyCode,
                                                .CurrencyName = Employee.CurrencyName,
                                                .CurrencyNameAlternate = Employee.CurrencyNameAlternate,
                                                .CurrencyDecimals = Employee.CurrencyDecimals,
                                                .RecordTypeCode = BasicSalaryReportCode,
                                                .DetailCode = "",
                                                .DetailName = If(PayRollSheet, (Basic + vbCrLf + Salary), BasicSalary)})

                ' Actual basic and basic come from two separate employee values and become two
                ' rows, with codes 4 and 3. An employee can therefore show different amounts under
                ' the two measures.
                ActualBasicSalaryresult.Add(New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll() With {
                                                .ClusterCode = Employee.ClusterCode,
                                                .PropertyCode = Employee.PropertyCode,
                                                .EmployeeNumber = Employee.EmployeeNumber,
                                                .EmployeeShortName = Employee.EmployeeShortName,
                                                .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                .EmployeeStandardName = Employee.EmployeeStandardName,
                                                .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                .EmployeeFullName = Employee.EmployeeFullName,
                                                .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                .EmployeeUnitID = Employee.EmployeeUnitID,
                                                .Amount = Employee.ActualBasicSalary,
                                                .PayMonth = Employee.PayMonth,
                                                .CurrencyCode = Employee.CurrencyCode,
                                                .CurrencyName = Employee.CurrencyName,
                                                .CurrencyNameAlternate = Employee.CurrencyNameAlternate,
                                                .CurrencyDecimals = Employee.CurrencyDecimals,
                                                .RecordTypeCode = ActualBasicSalaryReportCode,
                                                .DetailCode = "",
                                                .DetailName = If(PayRollSheet, (ActualBasic + vbCrLf + Salary), ActualBasicSalary)})


                ' Due salary rows use code 5, with Due above Salary on a payroll sheet. As with
                ' every measure, a due amount of zero still creates a row here; only
                ' HideZeroColumns can remove it later.
                DueSalaryresult.Add(New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll() With {
                                                .ClusterCode = Employee.ClusterCode,
                                                .PropertyCode = Employee.PropertyCode,
                                                .EmployeeNumber = Employee.EmployeeNumber,
                                                .EmployeeShortName = Employee.EmployeeShortName,
                                                .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                .EmployeeStandardName = Employee.EmployeeStandardName,
                                                .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                .EmployeeFullName = Employee.EmployeeFullName,
                                                .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                .EmployeeUnitID = Employee.EmployeeUnitID,
                                                .Amount = Employee.DueSalary,
                                                .PayMonth = Employee.PayMonth,
                                                .CurrencyCode = Employee.CurrencyCode,
                                                .CurrencyName = Employee.CurrencyName,
                                                .CurrencyNameAlternate = Employee.CurrencyNameAlternate,
                                                .CurrencyDecimals = Employee.CurrencyDecimals,
                                                .RecordTypeCode = DueSalaryReportCode,
                                                .DetailCode = "",
                                                .DetailName = If(PayRollSheet, (Due + vbCrLf + Salary), DueSalary)})

                ' Allowances are appended before gross salary in the final list, and their code 8
                ' sits just below gross at 9. Both orderings therefore keep allowances ahead of
                ' gross.
                TotalAllowancesresult.Add(New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll() With {
                                                .ClusterCode = Employee.ClusterCode,
                                                .PropertyCode = Employee.PropertyCode,
                                                .EmployeeNumber = Employee.EmployeeNumber,
                                                .EmployeeShortName = Employee.EmployeeShortName,
                                                .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                .EmployeeStandardName = Employee.EmployeeStandardName,
                                                .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                .EmployeeFullName = Employee.EmployeeFullName,
                                                .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                .EmployeeUnitID = Employee.EmployeeUnitID,
                                                .Amount = Employee.TotalAllowances,
                                                .PayMonth = Employee.PayMonth,
                                                .CurrencyCode = Employee.CurrencyCode,
                                                .CurrencyName = Employee.CurrencyName,
                                                .CurrencyNameAlternate = Employee.CurrencyNameAlternate,
                                                .CurrencyDecimals = Employee.CurrencyDecimals,
                                                .RecordTypeCode = TotalAllowancesReportCode,
                                                .DetailCode = "",
                                                .DetailName = If(PayRollSheet, (Total + vbCrLf + Allowances), TotalAllowances)})

                ' Gross salary is not part of the zero-record test. When HideZeroRecords is on, an
                ' employee with a non-zero gross but zero net and zero deductions has already been
                ' dropped before this row would be built.
                GrossSalaryresult.Add(New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll() With {
                                                .ClusterCode = Employee.ClusterCode,
                                                .PropertyCode = Employee.PropertyCode,
                                                .EmployeeNumber = Employee.EmployeeNumber,
                                                .EmployeeShortName = Employee.EmployeeShortName,
                                                .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                .EmployeeStandardName = Employee.EmployeeStandardName,
                                                .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                .EmployeeFullName = Employee.EmployeeFullName,
                                                .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                .EmployeeUnitID = Employee.EmployeeUnitID,
                                                .Amount = Employee.GrossSalary,
                                                .PayMonth = Employee.PayMonth,
                                                .CurrencyCode = Employee.CurrencyCode,
                                                .CurrencyName = Employee.CurrencyName,
                                                .CurrencyNameAlternate = Employee.CurrencyNameAlternate,
                                                .CurrencyDecimals = Employee.CurrencyDecimals,
                                                .RecordTypeCode = GrossSalaryReportCode,
                                                .DetailCode = "",
                                                .DetailName = If(PayRollSheet, (Gross + vbCrLf + Salary), GrossSalary)})

                ' TotalDeductions is one of the two values the zero-record filter tests. With
                ' HideZeroRecords on, each kept employee therefore has a non-zero amount in this
                ' row or in the net salary row.
                Deductionsresult.Add(New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll() With {
                                                .ClusterCode = Employee.ClusterCode,
                                                .PropertyCode = Employee.PropertyCode,
                                                .EmployeeNumber = Employee.EmployeeNumber,
                                                .EmployeeShortName = Employee.EmployeeShortName,
                                                .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                .EmployeeStandardName = Employee.EmployeeStandardName,
                                                .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                .EmployeeFullName = Employee.EmployeeFullName,
                                                .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                .EmployeeUnitID = Employee.EmployeeUnitID,
                                                .Amount = Employee.TotalDeductions,
                                                .PayMonth = Employee.PayMonth,
                                                .CurrencyCode = Employee.CurrencyCode,
                                                .CurrencyName = Employee.CurrencyName,
                                                .CurrencyNameAlternate = Employee.CurrencyNameAlternate,
                                                .CurrencyDecimals = Employee.CurrencyDecimals,
                                                .RecordTypeCode = TotalDeductionsReportCode,
                                                .DetailCode = "",
                                                .DetailName = If(PayRollSheet, (Total + vbCrLf + Deductions), TotalDeductions)})

                ' Net salary rows carry code 12, the highest measure code, and are the last money
                ' rows appended. The zero-record filter tests this value against 0D, whereas
                ' HideZeroColumns later compares each Amount with ZeroValue.
                NetSalaryresult.Add(New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll() With {
                                                .ClusterCode = Employee.ClusterCode,
                                                .PropertyCode = Employee.PropertyCode,
                                                .EmployeeNumber = Employee.EmployeeNumber,
                                                .EmployeeShortName = Employee.EmployeeShortName,
                                                .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                .EmployeeStandardName = Employee.EmployeeStandardName,
                                                .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                .EmployeeFullName = Employee.EmployeeFullName,
                                                .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                .EmployeeUnitID = Employee.EmployeeUnitID,
                                                .Amount = Employee.NetSalary,
                                                .PayMonth = Employee.PayMonth,
                                                .CurrencyCode = Employee.CurrencyCode,
                                                .CurrencyName = Employee.CurrencyName,
                                                .CurrencyNameAlternate = Employee.CurrencyNameAlternate,
                                                .CurrencyDecimals = Employee.CurrencyDecimals,
                                                .RecordTypeCode = NetSalaryReportCode,
                                                .DetailCode = "",
                                                .DetailName = If(PayRollSheet, (Net + vbCrLf + Salary), NetSalary)})

            Next


            ' The order of these appends sets the row order in the data source: working days,
            ' basic, actual basic, due, allowances, gross, deductions, net, and head count last in
            ' a summarized report. This order is independent of the RecordTypeCode values, so
            ' rearranging it here changes no code.
            MonthlyPayrollListDataSource.AddRange(Workingdaysresult)
            ' Each block keeps the loop order of the kept employees. With n kept employees, rows
            ' k, n+k, 2n+k and so on in every block belong to the same employee.
            MonthlyPayrollListDataSource.AddRange(BasicSalaryresult)
            MonthlyPayrollListDataSource.AddRange(ActualBasicSalaryresult)
            MonthlyPayrollListDataSource.AddRange(DueSalaryresult)
            MonthlyPayrollListDataSource.AddRange(TotalAllowancesresult)
            MonthlyPayrollListDataSource.AddRange(GrossSalaryresult)
            MonthlyPayrollListDataSource.AddRange(Deductionsresult)
            ' Net salary is the last money block; after it, only head count rows can follow.
            MonthlyPayrollListDataSource.AddRange(NetSalaryresult)
            MonthlyPayrollListDataSource.AddRange(Leavesresult)
            ' MonthlyPayrollAllCount is filled under the same Summarized test inside the loop, so
            ' in any other report it is empty and this append would add nothing anyway. For
            ' example, a summarized report with three kept employees ends with three head count
            ' rows of Amount 1.
            If ReportType = ReportType.Summarized Then MonthlyPayrollListDataSource.AddRange(MonthlyPayrollAllCount)


#Region "Companies settings"

            ' This filter runs on single rows after they are grouped, so an employee can lose some
            ' measures and keep others. Head count rows of a summarized report go through the same
            ' test as the amounts and working days.
            If HideZeroColumns Then
                ' ToList returns a new list, so the filtered and unfiltered paths hand back
                ' different instances. For example, three kept employees in a summarized report
                ' give 27 rows. If one of them has a TotalAllowances amount equal to ZeroValue,
                ' only that row goes and 26 remain, and that employee is still listed under every
                ' other measure.
                Return MonthlyPayrollListDataSource.Where(Function(Row) Not Row.Amount = ZeroValue).ToList
            Else
                ' Without HideZeroColumns the list is returned as built, with zero amounts
                ' included.
                Return MonthlyPayrollListDataSource
            End If
#End Region
        End Function

    End Class
End Namespace
