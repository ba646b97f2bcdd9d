Imports Raldano.Bayan.Business.Reports.Views.BuiltIn
Imports Raldano.Bayan.Business.Reports.Views.Custom
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Report.Custom
Imports Raldano.Bayan.Resources

Namespace Bayan.Business.Reports.CustomReport.DataSource
    Partial Public Class MonthlyPayrollList
        Inherits Base.MonthlyPayroll

        ''' <summary>
        ''' Gets the computed records.
        ''' </summary>
        Public Function GetComputedRecords() As List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)

            Dim Records As New List(Of Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll)

            ' Only report indexes of 900 and above carry computed fields. Below that the method
            ' returns an empty list, and GetDataSource appends nothing from here.
            If ReportIndex >= 900 Then

                ' FilterView is not applied to this fetch. It goes into
                ' GetMonthlyPayrollBasicDetails below, whose result later decides which SQL rows
                ' are kept.
                Dim ComputedMonthlyPayrolls = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths)
                Dim Employees = ST.GetEmployees(ClusterCode, PropertyCode, True)
                Dim Grades = ST.GetGrades(ClusterCode, PropertyCode)
                Dim Occupations = ST.GetOccupations(ClusterCode, PropertyCode)
                Dim PayrollEmployees = FunctionsModule.GetMonthlyPayrollBasicDetails(ComputedMonthlyPayrolls, Employees, Occupations, Grades, FilterView).ToList

                ' Without a custom report view for this index, no computed record is produced and
                ' the empty list is returned.
                Dim View = ST.GetCustomReportViewByReportIndex(ClusterCode, ReportIndex)
                If Not View Is Nothing Then

                    Dim ComputedFields = ST.GetCustomReportComputedFieldsView(ClusterCode, View.ReportID)

                    ' Runs the overload below with the instance's pay month, design view and YTD
                    ' settings. Each returned row holds one computed field's amount for one
                    ' employee and month.
                    For Each Row As DataRow In GetComputedRecords(ClusterCode, PropertyCode, PayMonth, DesginView, YTD, ST,
                                                                  ComputedFields).Rows
                        ' The SQL fills the RecordTypeCode column with the field's FieldPosition,
                        ' so RecordTypeCode and DetailCode both carry that position.
                        ' DetailNameAlternate is left unset.
                        Dim Record As New Reports.Views.Custom.Payroll.MonthlyPayrollList.Payroll With {
                            .ClusterCode = Row("ClusterCode"),
                            .PropertyCode = Row("PropertyCode"),
                            .PayMonth = Row("PayMonth"),
                            .EmployeeNumber = Row("EmployeeNumber"),
                            .Amount = Row("Amount"),
                            .RecordTypeCode = Row("RecordTypeCode"),
                            .DetailCode = Row("RecordTypeCode"),
                            .DetailName = Row("DetailName")
                                }

                        ' Finds the employee detail for the same cluster, property, employee and
                        ' month. The month code is compared with String.Compare, which is
                        ' case-sensitive. SingleOrDefault throws if two details share this key.
                        Dim PayrollEmployee = PayrollEmployees.SingleOrDefault(Function(Employee) Employee.ClusterCode = Record.ClusterCode AndAlso Employee.PropertyCode = Record.PropertyCode AndAlso Employee.EmployeeNumber = Record.EmployeeNumber AndAlso String.Compare(Employee.MonthCode, Record.PayMonth) = 0)

                        ' Rows with no matching employee detail are skipped. This is how
                        ' FilterView limits the computed records, since the SQL itself ignores it.
                        If Not PayrollEmployee Is Nothing Then

                            With Record

                                .EmployeeShortName = PayrollEmployee.EmployeeShortName
                                .EmployeeStandardName = PayrollEmployee.EmployeeStandardName
                                .EmployeeFullName = PayrollEmployee.EmployeeFullName

                                .EmployeeShortNameAlternate = PayrollEmployee.EmployeeShortNameAlternate
                                .EmployeeStandardNameAlternate = PayrollEmployee.EmployeeStandardNameAlternate
                                .EmployeeFullNameAlternate = PayrollEmployee.EmployeeFullNameAlternate

                                .Level1UnitCode = PayrollEmployee.Level1UnitCode
                                .Level1UnitName = PayrollEmployee.Level1UnitName
                                .Level1UnitNameAlternate = PayrollEmployee.Level1UnitNameAlternate
                                .Level1UnitRecordOrder = PayrollEmployee.Level1UnitRecordOrder

                                .Level2UnitCode = PayrollEmployee.Level2UnitCode
                                .Level2UnitName = PayrollEmployee.Level2UnitName
                                .Level2UnitNameAlternate = PayrollEmployee.Level2UnitNameAlternate
                                .Level2UnitRecordOrder = PayrollEmployee.Level2UnitRecordOrder

                                .Level3UnitCode = PayrollEmployee.Level3UnitCode
                                .Level3UnitName = PayrollEmployee.Level3UnitName
                                .Level3UnitNameAlternate = PayrollEmployee.Level3UnitNameAlternate
                                .Level3UnitRecordOrder = PayrollEmployee.Level3UnitRecordOrder

                                .EmployeeUnitID = PayrollEmployee.EmployeeUnitID
                                .EmployeeUnitCode = PayrollEmployee.EmployeeUnitCode
                                .EmployeeUnitName = PayrollEmployee.EmployeeUnitName
                                .EmployeeUnitNameAlternate = PayrollEmployee.EmployeeUnitNameAlternate
                                .EmployeeUnitRecordOrder = PayrollEmployee.EmployeeUnitRecordOrder
                                .ParentUnitID = PayrollEmployee.ParentUnitID

                                .GradeCode = PayrollEmployee.GradeCode
                                .GradeName = PayrollEmployee.GradeName
                                .GradeNameAlternate = PayrollEmployee.GradeNameAlternate

                                .OccupationCode = PayrollEmployee.OccupationCode
                                .OccupationName = PayrollEmployee.OccupationName
                                .OccupationNameAlternate = PayrollEmployee.OccupationNameAlternate

                                .CurrencyCode = PayrollEmployee.CurrencyCode
                                .CurrencyName = PayrollEmployee.CurrencyName
                                .CurrencyNameAlternate = PayrollEmployee.CurrencyNameAlternate
                                .CurrencyFormat = PayrollEmployee.CurrencyFormat
                                .CurrencyDecimals = PayrollEmployee.CurrencyDecimals

                                .EmployeeTypeCode = PayrollEmployee.EmployeeTypeCode
                                .EmployeeTypeName = PayrollEmployee.EmployeeTypeName
                                .EmployeeTypeNameAlternate = PayrollEmployee.EmployeeTypeNameAlternate

                                .EmployeeStateCode = PayrollEmployee.EmployeeStateCode
                                .EmployeeStateName = PayrollEmployee.EmployeeStateName
                                .EmployeeStateNameAlternate = PayrollEmployee.EmployeeStateNameAlternate

                                .Archived = PayrollEmployee.Archived
                                .TerminationDate = PayrollEmployee.TerminationDate
                                .StartDate = PayrollEmployee.StartDate

                                .StartBasicSalary = PayrollEmployee.StartBasicSalary
                                .CurrentBasicSalary = PayrollEmployee.CurrentBasicSalary

                                .CanViewSalaries = PayrollEmployee.CanViewSalaries

                            End With

                            Records.Add(Record)

                        End If
                    Next

                End If

            End If

            ' Empty when the report index is below 900 or no view is found.
            Return Records

        End Function

        ''' <summary>
        ''' For each computed field, turns its Expression into one SQL SELECT over MonthlyPayroll
        ''' joined with PayrollMonths and runs it against the cluster's database. All the results
        ''' are merged into a single DataTable. Tokens in braces are rewritten into SQL; the text
        ''' between them is copied as it stands.
        ''' </summary>
        Public Function GetComputedRecords(ClusterCode As String, PropertyCode As String, PayMonth As String, DesignView As Boolean, YTD As Boolean, ByRef ST As ST.ST, ByRef ComputedFields As List(Of ComputedField)) As DataTable

            Dim Result As New DataTable

            ' Splitting on both braces yields literal text and tokens in turn. For example,
            ' "{Payroll.NetSalary}*2" splits into "", "Payroll.NetSalary" and "*2".
            Dim Delim(1) As Char

            Delim(0) = "{"
            Delim(1) = "}"
            For Each ComputedField In ComputedFields
                Dim Strings As String() = ComputedField.Expression.Split(Delim)

                Dim Expression As String = ""
                For Each s In Strings

                    ' Only a piece with exactly one dot is read as Source.Field. A literal such as
                    ' "0.5" also splits into two parts, but "0" matches no Case below, so it is
                    ' copied unchanged, and so is any unknown source.
                    Dim Arr() As String = s.Split(".")
                    If Arr.Count = 2 Then

                        Dim Sh, Fld As String
                        Sh = Arr(0)
                        Fld = Arr(1)

                        Select Case Sh

                            Case "Payroll"
                                ' Payroll fields become columns of the Main row of MonthlyPayroll.
                                s = "Main." & Fld

                            Case "Allowances"
                                ' A scalar subquery for the allowance's TotalAmount of the same
                                ' employee and month, giving 0 when the employee has no such line.
                                ' In SQL Server, a subquery like this that returns more than one
                                ' row makes the whole query fail.
                                s = "ISNULL ((SELECT TotalAmount FROM MonthlyPayrollAllowances WHERE" _
                                    & " (ClusterCode = Main.ClusterCode) AND (PropertyCode = Main.PropertyCode)" _
                                    & " AND (EmployeeNumber = Main.EmployeeNumber) AND (PayMonth = Main.PayMonth)" _
                                    & " AND (AllowanceCode = " & QTS(Fld) & ")), 0)"

                            Case "OrginalAllowances"
                                ' Unlike Allowances, there is no ISNULL here. A missing allowance
                                ' line yields NULL, and in SQL that NULL carries through any
                                ' arithmetic in the expression.
                                s = "(SELECT OriginalAmount FROM MonthlyPayrollAllowances WHERE" _
                                    & " (ClusterCode = Main.ClusterCode) AND (PropertyCode = Main.PropertyCode)" _
                                    & " AND (EmployeeNumber = Main.EmployeeNumber) AND (PayMonth = Main.PayMonth)" _
                                    & " AND (AllowanceCode = " & QTS(Fld) & "))"

                            Case "Deductions"
                                s = "ISNULL ((SELECT TotalAmount FROM MonthlyPayrollDeductions WHERE" _
                                    & " (ClusterCode = Main.ClusterCode) AND (PropertyCode = Main.PropertyCode)" _
                                    & " AND (EmployeeNumber = Main.EmployeeNumber) AND (PayMonth = Main.PayMonth)" _
                                    & " AND (DeductionCode = " & QTS(Fld) & ")), 0)"

                            Case "EmployerShares"
                                ' The inner isnull turns a stored null share into 0; the outer
                                ' ISNULL covers a missing deduction line.
                                s = "ISNULL ((SELECT isnull(EmployerShareAmount,0) FROM MonthlyPayrollDeductions WHERE" _
                                     & " (ClusterCode = Main.ClusterCode) AND (PropertyCode = Main.PropertyCode)" _
                                     & " AND (EmployeeNumber = Main.EmployeeNumber) AND (PayMonth = Main.PayMonth)" _
                                     & " AND (DeductionCode = " & QTS(Fld) & ")), 0)"

                        End Select

                    End If

                    ' The pieces are joined back without the braces. For example, "",
                    ' "Main.NetSalary" and "*2" give "Main.NetSalary*2".
                    Expression = Expression & s
                Next

                Dim sqlSelect As String = Nothing

                Dim TOP As String = Nothing

                ' In design view each field's query returns at most 20 rows. There is no ORDER BY,
                ' so the server decides which rows those are.
                If DesignView = True Then TOP = " top 20 "
                sqlSelect = "Select " & TOP & " Main.ClusterCode,Main.PropertyCode, Main.PayMonth, Main.EmployeeNumber,"

                ' FieldPosition becomes the record type code that identifies the field in the
                ' report rows.
                sqlSelect += ComputedField.FieldPosition.ToString + " as RecordTypeCode,"

                ' The field name is inserted as a quoted SQL literal through QTS and becomes
                ' DetailName.
                sqlSelect = sqlSelect & QTS(ComputedField.FieldName) & " as DetailName,"

                sqlSelect += Expression & " AS Amount"

                sqlSelect += " From MonthlyPayroll AS Main INNER JOIN"

                ' The inner join keeps only payroll rows whose cluster, property and month have a
                ' PayrollMonths entry.
                sqlSelect += " PayrollMonths PM on (PM.ClusterCode = Main.ClusterCode) AND " _
                    & " PM.PropertyCode = Main.PropertyCode and PM.PayMonth = Main.PayMonth"

                sqlSelect = sqlSelect & " Where (Main.ClusterCode =" & QTS(ClusterCode) & ")"

                sqlSelect = sqlSelect & " AND (Main.PropertyCode =" & QTS(PropertyCode) & ")"

                ' PayMonth is read as two leading month digits and four trailing characters. With
                ' a pay month starting "05", rows whose month part is 01 to 05 and whose last four
                ' characters match are kept.
                If YTD Then
                    sqlSelect = sqlSelect & " AND CONVERT(int, LEFT(Main.PayMonth, 2)) <= CONVERT(int," & QTS(Left(PayMonth, 2)) & ")" _
                        & " AND RIGHT(Main.PayMonth, 4) =" & QTS(Right(PayMonth, 4))

                Else
                    ' Without YTD, only the exact pay month is selected.
                    sqlSelect = sqlSelect & " AND Main.PayMonth =" & QTS(PayMonth)

                End If

                Dim SqlCommand As New SqlClient.SqlCommand With {
                    .CommandText = sqlSelect
                }
                ' The server, database and login come from the cluster's schema record, so each
                ' cluster can point to its own database.
                Dim Schema = ST.GetDataBaseSchema(ClusterCode)

                'تعريف اتصال مع قاعدة البيانات

                Dim sqlConnection As SqlClient.SqlConnection = SQL.SqlConnection.GetConnection(Schema.ServerName, Schema.DBName, Schema.DBLoginName, Schema.DBLoginPassword)
                sqlConnection.Open()
                ''Command
                Dim ConnectionCommand As New SqlClient.SqlCommand
                ConnectionCommand.CommandTimeout = 600
                ConnectionCommand.Connection = sqlConnection
                ''تعريف مكيف لاستقبال القيم من قاعدة البيانات
                Dim sqlDataAdpter As New SqlClient.SqlDataAdapter(SqlCommand.CommandText, sqlConnection)

                ''تعريف جدول لاستقبال القيم
                Dim DT As New DataTable
                ' The adapter's select command is the one that runs the query, and it gets a
                ' timeout of 600 seconds.
                sqlDataAdpter.SelectCommand.CommandTimeout = 600
                ''تنفيذ الاستعلام وملء الجدول
                Try
                    ' The Finally block closes the connection and disposes the adapter even when
                    ' Fill fails. The exception then leaves the method, and the remaining fields
                    ' are not run.
                    sqlDataAdpter.Fill(DT)
                Finally
                    ''إغلاق الاتصال بقاعدة البيانات
                    sqlConnection.Close()
                    sqlDataAdpter.Dispose()
                End Try
                ' Every field's query has the same select list, so Merge appends rows to one
                ' schema. The first merge gives Result its columns.
                Result.Merge(DT)

            Next

            ' With no computed fields this is an empty table with no columns.
            Return Result

        End Function

    End Class
End Namespace
