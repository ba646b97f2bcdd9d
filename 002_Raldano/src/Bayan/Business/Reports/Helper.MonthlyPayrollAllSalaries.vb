Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities.Extensions
Namespace Bayan.Business.Reports
Partial Public Module Helper

    ''' <summary>
    ''' Builds one flat list of labelled rows for the monthly payroll report. Each calculated
    ''' employee-month yields one row per measure, and the report groups them by RecordTypeCode and
    ''' DetailName. An empty PayMonthList matches no payroll, so the result is an empty list.
    ''' </summary>
    Public Function GetMonthlyPayRollAllSalariesDS(ByRef DataContext As DbContext, ByRef Lexicon As Lexicon, ClusterCode As String, _
                                   PropertyCode As String, DisplayAlternateNames As Boolean, _
                                   HideZeroColumns As Boolean, HideZeroRecords As Boolean, _
                                   NumberOfDecimal As Integer, ReportType As ReportType, _
                                   YTDBehavior As Boolean, PayMonthList As List(Of String), ByRef FilterView As IQueryable(Of FilterView), ByVal PayRollSheet As Boolean) As List(Of PayrollReportView)

        ' MonthlyPayrollPrst is bound to the DataContext passed in, and its GetAll feeds the
        ' single query below. Every later row is built in memory from that query's listed result,
        ' so the payroll records are fetched only once.
        Dim MonthlyPayrollPrst As New MonthlyPayrollPrst(DataContext)
        Dim CurrencyPrst As New CurrencyPrst(DataContext)
        ' For example, NumberOfDecimal = 2 gives "#,##0.00". A negative value makes the String
        ' constructor throw.
        Dim CurrencyFormat As String = "#,##0." & New String("0"c, NumberOfDecimal)

        ' Each measure has two label forms. The payroll sheet joins two short words with a line
        ' break so the header can wrap, and other layouts use the single combined key.
        Dim strWorking As String = Lexicon.GetLexiconText("Working")
        ' strDays is used only on the payroll sheet, after strWorking and a line break, to make
        ' the two-line working-days header. strHead and strCount form the head-count header the
        ' same way.
        Dim strDays As String = Lexicon.GetLexiconText("Days")
        Dim strHead As String = Lexicon.GetLexiconText("Head")
        Dim strCount As String = Lexicon.GetLexiconText("Count")
        ' strBasic is paired with strSalary on the sheet. So are strActualBasic, strDue, strGross
        ' and strNet below, which makes strSalary the second line of five headers.
        Dim strBasic As String = Lexicon.GetLexiconText("Basic")
        Dim strSalary As String = Lexicon.GetLexiconText("Salary")

        Dim strActualBasic As String = Lexicon.GetLexiconText("ActualBasic")
        Dim strDue As String = Lexicon.GetLexiconText("Due")
        Dim strGross As String = Lexicon.GetLexiconText("Gross")
        Dim strNet As String = Lexicon.GetLexiconText("Net")
        ' strTotal is the first line of two sheet headers: total, line break, allowances and
        ' total, line break, deductions.
        Dim strTotal As String = Lexicon.GetLexiconText("Total")

        Dim strAllowances As String = Lexicon.GetLexiconText("Allowances")
        Dim strDeductions As String = Lexicon.GetLexiconText("Deductions")
        Dim strPaid As String = Lexicon.GetLexiconText("Paid")
        Dim strLeaves As String = Lexicon.GetLexiconText("Leaves")
        ' strWorkingDays is the single-key DetailName of the working-days rows when PayRollSheet
        ' is False.
        Dim strWorkingDays As String = Lexicon.GetLexiconText("WorkingDays")

        ' The combined keys from here on stand in for the two-word pairs above when PayRollSheet
        ' is False. For example, strGrossSalary replaces strGross, line break, strSalary on the
        ' gross rows.
        Dim strHeadCount As String = Lexicon.GetLexiconText("HeadCount")
        Dim strBasicSalary As String = Lexicon.GetLexiconText("BasicSalary")
        Dim strActualBasicSalary As String = Lexicon.GetLexiconText("ActualBasicSalary")
        Dim strDueSalary As String = Lexicon.GetLexiconText("DueSalary")
        Dim strGrossSalary As String = Lexicon.GetLexiconText("GrossSalary")
        Dim strNetSalary As String = Lexicon.GetLexiconText("NetSalary")
        Dim strTotalAllowances As String = Lexicon.GetLexiconText("TotalAllowances")
        Dim strTotalDeductions As String = Lexicon.GetLexiconText("TotalDeductions")
        Dim strPaidLeaves As String = Lexicon.GetLexiconText("PaidLeaves")

        ' These codes are not contiguous and do not follow the order in which rows are appended to
        ' Res. Row order comes from the AddRange sequence below, not from these values.
        Dim RecordTypeCodeHeadCount As Integer = 1
        ' Apart from head count (code 1), whose rows are appended last, the value-row codes rise
        ' in append order: working 2, basic 3, actual basic 4, due 5, allowances 8, gross 9,
        ' deductions 11, net 12.
        Dim RecordTypeCodeWorking As Integer = 2
        Dim RecordTypeCodeBasic As Integer = 3
        Dim RecordTypeCodeActualBasic As Integer = 4
        Dim RecordTypeCodeDue As Integer = 5
        Dim RecordTypeCodeGross As Integer = 9
        Dim RecordTypeCodeNet As Integer = 12
        Dim RecordTypeCodeAllowances As Integer = 8
        Dim RecordTypeCodeDeductions As Integer = 11
        Dim RecordTypeCodeTax As Integer = 6

        ' The inner join on cluster, property, employee and month keeps only employee-months
        ' present in FilterView, so FilterView limits which employees appear. Rows whose
        ' Calculated is null or False are dropped. With HideZeroRecords, a row survives if either
        ' net salary or total deductions is non-zero.
        Dim PayrollReportView = (From MP In MonthlyPayrollPrst.GetAll()
                          Join F In FilterView On MP.ClusterCode Equals F.ClusterCode And _
                                                                MP.PropertyCode Equals F.PropertyCode And _
                                                                MP.EmployeeNumber Equals F.EmployeeNumber And _
                                                                MP.PayMonth Equals F.PayMonth
                          Where MP.ClusterCode = ClusterCode And MP.PropertyCode = PropertyCode And PayMonthList.Contains(MP.PayMonth) And (MP.Calculated.HasValue AndAlso If(MP.Calculated = True, False)) And If(HideZeroRecords, (MP.NetSalary <> 0) Or (MP.TotalDeductions <> 0), True)
                   Select New PayrollReportView With
                               {
                                   .ClusterCode = MP.ClusterCode,
                                   .PropertyCode = MP.PropertyCode,
                                   .EmployeeNumber = MP.EmployeeNumber,
                                   .PayMonth = MP.PayMonth,
                                   .UnitID = MP.UnitID,
                                   .RecordTypeCode = RecordTypeCodeHeadCount,
                                   .RecordTypeName = "",
                                   .DetailCode = "",
                                   .DetailName = If(PayRollSheet, strHead & vbCrLf & strCount, strHeadCount),
                                   .CurrencyCode = MP.CurrencyCode,
                                   .CurrencyFormat = CurrencyFormat,
                                   .Amount = 1,
                                   .WorkingDays = If(MP.WorkingDays IsNot Nothing, MP.WorkingDays, 0),
                                   .BasicSalary = If(MP.BasicSalary IsNot Nothing, MP.BasicSalary, 0),
                                   .NetSalary = If(MP.NetSalary IsNot Nothing, MP.NetSalary, 0),
                                   .GrossSalary = If(MP.GrossSalary IsNot Nothing, MP.GrossSalary, 0),
                                   .ActualBasicSalary = If(MP.ActualBasicSalary IsNot Nothing, MP.ActualBasicSalary, 0),
                                   .TotalAllowances = If(MP.TotalAllowances IsNot Nothing, MP.TotalAllowances, 0),
                                   .TotalDeductions = If(MP.TotalDeductions IsNot Nothing, MP.TotalDeductions, 0),
                                   .DueSalary = If(MP.DueSalary IsNot Nothing, MP.DueSalary, 0),
                                    .Calculated = MP.Calculated,
                                   .Terminated = MP.Terminated
                               }).ToList

        ' Each measure gets its own list so that Res holds all working-days rows first, then all
        ' basic rows, and so on. Adding straight to Res inside the loop would interleave the
        ' measures per employee-month.
        Dim WorkingPRV As New List(Of PayrollReportView)
        Dim BasicPRV As New List(Of PayrollReportView)
        Dim ActualBasicPRV As New List(Of PayrollReportView)
        Dim DuePRV As New List(Of PayrollReportView)
        Dim AllowancesPRV As New List(Of PayrollReportView)
        Dim GrossPRV As New List(Of PayrollReportView)
        Dim DeductionsPRV As New List(Of PayrollReportView)
        Dim NetPRV As New List(Of PayrollReportView)
        Dim TaxPRV As New List(Of PayrollReportView)
        ' Res is filled only after the loop, from the lists in a fixed order, with head-count rows
        ' added for the summarized report.
        Dim Res As New List(Of PayrollReportView)

        ' Every employee-month fans out into eight value rows, one per measure, all copying the
        ' same key fields. For example, three employee-months give 24 value rows, plus 3
        ' head-count rows in the summarized report.
        For Each PRV In PayrollReportView

            ' Only the working-days rows also carry ActualBasicSalary and DueSalary alongside
            ' Amount. The other measure rows set only Amount.
            WorkingPRV.Add(New PayrollReportView With
                           {
                               .ClusterCode = PRV.ClusterCode,
                               .PropertyCode = PRV.PropertyCode,
                               .EmployeeNumber = PRV.EmployeeNumber,
                                .EmployeeName = PRV.EmployeeName,
                                   .UnitID = PRV.UnitID,
                               .Amount = PRV.WorkingDays,
                               .PayMonth = PRV.PayMonth,
                                    .Calculated = PRV.Calculated,
                         .Terminated = PRV.Terminated,
                               .ActualBasicSalary = PRV.ActualBasicSalary,
                               .DueSalary = PRV.DueSalary,
                               .RecordTypeCode = RecordTypeCodeWorking,
                               .DetailCode = "",
                               .DetailName = If(PayRollSheet, strWorking & vbCrLf & strDays, strWorkingDays),
                               .CurrencyCode = PRV.CurrencyCode,
                                .CurrencyFormat = PRV.CurrencyFormat
                           })

            ' Amount holds the measure for this row type. The per-field salary properties stay
            ' unset on every value row apart from working days.
            BasicPRV.Add(New PayrollReportView With
                           {
                               .ClusterCode = PRV.ClusterCode,
                               .PropertyCode = PRV.PropertyCode,
                               .EmployeeNumber = PRV.EmployeeNumber,
                                .EmployeeName = PRV.EmployeeName,
                                   .UnitID = PRV.UnitID,
                               .Amount = PRV.BasicSalary,
                               .PayMonth = PRV.PayMonth,
                                  .Calculated = PRV.Calculated,
                         .Terminated = PRV.Terminated,
                               .RecordTypeCode = RecordTypeCodeBasic,
                                   .DetailCode = "",
                               .DetailName = If(PayRollSheet, strBasic & vbCrLf & strSalary, strBasicSalary),
                                   .CurrencyCode = PRV.CurrencyCode,
                                .CurrencyFormat = PRV.CurrencyFormat
                           })

            ' The same ActualBasicSalary value also sits in the working-days row's
            ' ActualBasicSalary field. Only this row carries it as Amount, tagged with code 4.
            ActualBasicPRV.Add(New PayrollReportView With
                           {
                               .ClusterCode = PRV.ClusterCode,
                               .PropertyCode = PRV.PropertyCode,
                               .EmployeeNumber = PRV.EmployeeNumber,
                                .EmployeeName = PRV.EmployeeName,
                                   .UnitID = PRV.UnitID,
                               .Amount = PRV.ActualBasicSalary,
                               .PayMonth = PRV.PayMonth,
                                    .Calculated = PRV.Calculated,
                         .Terminated = PRV.Terminated,
                               .RecordTypeCode = RecordTypeCodeActualBasic,
                                   .DetailCode = "",
                               .DetailName = If(PayRollSheet, strActualBasic & vbCrLf & strSalary, strActualBasicSalary),
                                   .CurrencyCode = PRV.CurrencyCode,
                                .CurrencyFormat = PRV.CurrencyFormat
                           })

            ' DueSalary is likewise carried here as Amount with code 5 and again as a field on the
            ' working-days row. Both copies come from the same projected value, where null became
            ' 0.
            DuePRV.Add(New PayrollReportView With
                           {
                               .ClusterCode = PRV.ClusterCode,
                               .PropertyCode = PRV.PropertyCode,
                               .EmployeeNumber = PRV.EmployeeNumber,
                                .EmployeeName = PRV.EmployeeName,
                                   .UnitID = PRV.UnitID,
                               .Amount = PRV.DueSalary,
                               .PayMonth = PRV.PayMonth,
                                    .Calculated = PRV.Calculated,
                         .Terminated = PRV.Terminated,
                               .RecordTypeCode = RecordTypeCodeDue,
                                   .DetailCode = "",
                               .DetailName = If(PayRollSheet, strDue & vbCrLf & strSalary, strDueSalary),
                                   .CurrencyCode = PRV.CurrencyCode,
                                .CurrencyFormat = PRV.CurrencyFormat
                           })

            ' TotalAllowances was turned from null to 0 in the projection. An employee-month with
            ' no allowances still gets this row with Amount 0, unless HideZeroColumns later
            ' removes it.
            AllowancesPRV.Add(New PayrollReportView With
                           {
                               .ClusterCode = PRV.ClusterCode,
                               .PropertyCode = PRV.PropertyCode,
                               .EmployeeNumber = PRV.EmployeeNumber,
                                .EmployeeName = PRV.EmployeeName,
                                   .UnitID = PRV.UnitID,
                               .Amount = PRV.TotalAllowances,
                               .PayMonth = PRV.PayMonth,
                                    .Calculated = PRV.Calculated,
                         .Terminated = PRV.Terminated,
                               .RecordTypeCode = RecordTypeCodeAllowances,
                                   .DetailCode = "",
                               .DetailName = If(PayRollSheet, strTotal & vbCrLf & strAllowances, strTotalAllowances),
                                   .CurrencyCode = PRV.CurrencyCode,
                                .CurrencyFormat = PRV.CurrencyFormat
                           })

            ' Gross is read from the stored GrossSalary and is not summed from the basic, due or
            ' allowance rows above. Its code 9 follows the allowances code 8, in step with the
            ' append order.
            GrossPRV.Add(New PayrollReportView With
                           {
                               .ClusterCode = PRV.ClusterCode,
                               .PropertyCode = PRV.PropertyCode,
                               .EmployeeNumber = PRV.EmployeeNumber,
                                .EmployeeName = PRV.EmployeeName,
                                   .UnitID = PRV.UnitID,
                               .Amount = PRV.GrossSalary,
                               .PayMonth = PRV.PayMonth,
                                    .Calculated = PRV.Calculated,
                         .Terminated = PRV.Terminated,
                               .RecordTypeCode = RecordTypeCodeGross,
                                   .DetailCode = "",
                               .DetailName = If(PayRollSheet, strGross & vbCrLf & strSalary, strGrossSalary),
                                   .CurrencyCode = PRV.CurrencyCode,
                                .CurrencyFormat = PRV.CurrencyFormat
                           })

            ' TotalDeductions is the same value the HideZeroRecords test checks. For example, an
            ' employee-month with net 0 and deductions 150 passes that test, so its net row below
            ' is kept with Amount 0.
            DeductionsPRV.Add(New PayrollReportView With
                           {
                               .ClusterCode = PRV.ClusterCode,
                               .PropertyCode = PRV.PropertyCode,
                               .EmployeeNumber = PRV.EmployeeNumber,
                                .EmployeeName = PRV.EmployeeName,
                                   .UnitID = PRV.UnitID,
                               .Amount = PRV.TotalDeductions,
                               .PayMonth = PRV.PayMonth,
                                    .Calculated = PRV.Calculated,
                         .Terminated = PRV.Terminated,
                               .RecordTypeCode = RecordTypeCodeDeductions,
                                   .DetailCode = "",
                               .DetailName = If(PayRollSheet, strTotal & vbCrLf & strDeductions, strTotalDeductions),
                                   .CurrencyCode = PRV.CurrencyCode,
                                .CurrencyFormat = PRV.CurrencyFormat
                           })

            ' NetSalary is also taken as stored and not recomputed from gross and deductions.
            ' Stored values of gross 1000, deductions 150 and net 850 give three rows with exactly
            ' those amounts.
            NetPRV.Add(New PayrollReportView With
                           {
                               .ClusterCode = PRV.ClusterCode,
                               .PropertyCode = PRV.PropertyCode,
                               .EmployeeNumber = PRV.EmployeeNumber,
                                .EmployeeName = PRV.EmployeeName,
                                   .UnitID = PRV.UnitID,
                               .Amount = PRV.NetSalary,
                               .PayMonth = PRV.PayMonth,
                                    .Calculated = PRV.Calculated,
                         .Terminated = PRV.Terminated,
                               .RecordTypeCode = RecordTypeCodeNet,
                                   .DetailCode = "",
                               .DetailName = If(PayRollSheet, strNet & vbCrLf & strSalary, strNetSalary),
                                   .CurrencyCode = PRV.CurrencyCode,
                                .CurrencyFormat = PRV.CurrencyFormat
                           })

        Next

        ' This append order sets the row order seen by the report: working days, basic, actual
        ' basic, due, allowances, gross, deductions, net.
        Res.AddRange(WorkingPRV)
        ' All lists were filled in the same loop, so position k in each list belongs to the same
        ' employee-month. For example, the fourth basic row and the fourth net row describe one
        ' employee in one month.
        Res.AddRange(BasicPRV)
        Res.AddRange(ActualBasicPRV)
        Res.AddRange(DuePRV)
        Res.AddRange(AllowancesPRV)
        Res.AddRange(GrossPRV)
        Res.AddRange(DeductionsPRV)
        Res.AddRange(NetPRV)
        Res.AddRange(TaxPRV)

        ' Head-count rows are added only for the summarized report. A detailed report has no
        ' head-count rows, so it cannot count employees from this list.
        If ReportType = Reports.ReportType.Summarized Then
            ' Head-count rows are the projected records themselves, each with Amount 1 and code 1,
            ' so summing Amount counts employee-months. One employee paid in two listed months
            ' contributes 2. Unlike the value rows, these rows still carry every salary field.
            Res.AddRange(PayrollReportView)
        End If

        ' This filters individual rows, not columns, on Amount alone. It applies to every measure,
        ' including working days. Head-count rows always have Amount = 1 and are never removed by
        ' it.
        If HideZeroColumns Then

            ' An employee whose allowances are zero keeps the other rows but loses the allowances
            ' row. The report then shows that cell empty instead of 0.
            Return Res.Where(Function(PRP) PRP.Amount <> 0).ToList

        Else

            ' Without HideZeroColumns, every row is returned. A zero measure then shows as 0, and
            ' each employee-month keeps all eight value rows.
            Return Res

        End If

    End Function



End Module

End Namespace
