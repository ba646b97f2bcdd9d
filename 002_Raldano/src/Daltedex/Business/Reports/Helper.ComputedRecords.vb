Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Business.Reports
Imports Raldano.Daltedex.Reports
Imports Raldano.Core
Imports System
Imports System.Security.Principal
Imports System.Data
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views.Setup.Report.Custom
Imports Raldano.Daltedex.Business
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Entities

Imports Raldano.Daltedex.Business.TR
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export

Namespace Daltedex.Business.Reports
    Partial Public Module Helper
        ''' <summary>
        ''' Builds one SQL SELECT per computed field and runs it against the cluster's database. It
        ''' merges every result into one table whose rows carry the field's position as
        ''' RecordTypeCode, its name as DetailName and the computed value as Amount, per employee,
        ''' and also per pay month in Payroll mode. Each field's Expression is SQL text in which
        ''' brace-wrapped Schema.Field tokens are swapped for columns or correlated subqueries on
        ''' the row aliased Main.
        ''' </summary>
        Public Function GetComputedRecords(ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal FilterMode As Reports.FilterModeEnum, ByVal ReportViewMode As Reports.ReportViewMode, ByVal YTD As Boolean, ByRef ST As Raldano.Daltedex.Business.ST.ST, ByRef ComputedFields As List(Of ComputedField)) As DataTable
            Dim Output As New DataTable
            Dim CF As ComputedField
            Dim chars As Char() = New Char(1) {}
            chars(0) = CType("{", Char)
            chars(1) = CType("}", Char)
            Dim Expresion As String()
            Dim Expre As String
            Dim Command As SqlCommand
            Dim SqlString As String
            Dim SqlAdapter As SqlDataAdapter
            Dim Connection As SqlConnection
            Dim DBSchema As Raldano.Daltedex.Entities.DBSchema
            Dim SqlCommand1 As SqlCommand
            Dim Dt As DataTable
            For Each CF In ComputedFields
                ' Splitting on both braces leaves tokens and the text between them as alternating
                ' pieces: {Payroll.BasicSalary}*2 gives an empty piece, Payroll.BasicSalary and
                ' *2, which the loop rebuilds in order.
                Expresion = CF.Expression.Split(chars)
                Expre = ""
                For Each Xe In Expresion
                    Dim E1 As String() = Xe.Split(CType(".", Char))
                    ' Only pieces with exactly one dot are translated, and a schema code matching
                    ' no case leaves the piece as written: *1.5 splits into *1 and 5, matches
                    ' nothing and stays *1.5 in the SQL.
                    If E1.Count = 2 Then
                        Dim SchemaCode As String = E1(0)
                        Dim FieldCode As String = E1(1)
                        Select Case SchemaCode
                            Case "Payroll"
                                Xe = "Main." & FieldCode
                            Case "Allowances"
                                ' ISNULL turns a missing allowance, deduction or vacation row into
                                ' 0, so arithmetic on these tokens stays numeric.
                                Xe = "ISNULL ((SELECT TotalAmount FROM MonthlyPayrollAllowances WHERE (PropertyCode = Main.PropertyCode) AND (EmployeeNumber = Main.EmployeeNumber) AND (PayMonth = Main.PayMonth) AND (AllowanceCode = " & QTS(FieldCode) & ")), 0)"
                            Case "OrginalAllowances"
                                ' This subquery has no ISNULL, so a missing allowance row gives
                                ' NULL and any arithmetic around the token becomes NULL as well.
                                Xe = "(SELECT OriginalAmount FROM MonthlyPayrollAllowances WHERE (PropertyCode = Main.PropertyCode) AND (EmployeeNumber = Main.EmployeeNumber) AND (PayMonth = Main.PayMonth) AND (AllowanceCode = " & QTS(FieldCode) & "))"
                            Case "Deductions"
                                Xe = "ISNULL ((SELECT TotalAmount FROM MonthlyPayrollDeductions WHERE (PropertyCode = Main.PropertyCode) AND (EmployeeNumber = Main.EmployeeNumber) AND (PayMonth = Main.PayMonth) AND (DeductionCode = " & QTS(FieldCode) & ")), 0)"
                            Case "EmployerShares"
                                Xe = "ISNULL ((SELECT isnull(EmployerShareAmount,0) FROM MonthlyPayrollDeductions WHERE (PropertyCode = Main.PropertyCode) AND (EmployeeNumber = Main.EmployeeNumber) AND (PayMonth = Main.PayMonth) AND (DeductionCode = " & QTS(FieldCode) & ")), 0)"
                            Case "OpenBalance"
                                Xe = "ISNULL ((SELECT isnull(OpenBalance,0) FROM MonthlyPayrollVacations WHERE (PropertyCode = Main.PropertyCode) AND (EmployeeNumber = Main.EmployeeNumber) AND (PayMonth = Main.PayMonth) AND (VacationTypeCode = " & QTS(FieldCode) & ")), 0)"
                            Case "Added"
                                Xe = "ISNULL ((SELECT isnull(Added,0) FROM MonthlyPayrollVacations WHERE (PropertyCode = Main.PropertyCode) AND (EmployeeNumber = Main.EmployeeNumber) AND (PayMonth = Main.PayMonth) AND (VacationTypeCode = " & QTS(FieldCode) & ")), 0)"
                            Case "VacationTakenDays", "Taken"
                                Xe = "ISNULL ((SELECT isnull(Taken,0) FROM MonthlyPayrollVacations WHERE (PropertyCode = Main.PropertyCode) AND (EmployeeNumber = Main.EmployeeNumber) AND (PayMonth = Main.PayMonth) AND (VacationTypeCode = " & QTS(FieldCode) & ")), 0)"
                            Case "VacationTakenCost"
                                ' Days taken times BasicSalary, divided by the line's
                                ' MonthPayrollDays or, when that is NULL, the pay month's from the
                                ' PayrollMonths row aliased PM: 2 days at 3000 over 30 days gives
                                ' 200. PM is joined only in the Payroll-mode query.
                                Xe = "ISNULL ((SELECT isnull(Taken,0) * isnull(Main.BasicSalary,0) / ISNULL(Main.MonthPayrollDays, PM.MonthPayrollDays) FROM MonthlyPayrollVacations WHERE (PropertyCode = Main.PropertyCode) AND (EmployeeNumber = Main.EmployeeNumber) AND (PayMonth = Main.PayMonth) AND (VacationTypeCode = " & QTS(FieldCode) & ")), 0)"
                            Case "CloseBalance"
                                Xe = "ISNULL ((SELECT isnull(CloseBalance,0) FROM MonthlyPayrollVacations WHERE (PropertyCode = Main.PropertyCode) AND (EmployeeNumber = Main.EmployeeNumber) AND (PayMonth = Main.PayMonth) AND (VacationTypeCode = " & QTS(FieldCode) & ")), 0)"
                            Case "CloseBalanceCost"
                                ' Closing balance priced at the converted daily rate: 3000 times
                                ' an ExchangeRate of 1 over 30 days times 5 days gives 500. The
                                ' month is matched to the PayMonth argument, not Main.PayMonth, so
                                ' in YTD mode every month's row uses the selected month's balance.
                                Xe = "ISNULL((SELECT ISNULL(Main.BasicSalary, 0) * Main.ExchangeRate / isnull(Main.MonthPayrollDays,PM.MonthPayrollDays) * ISNULL(CloseBalance, 0) AS Expr1 FROM MonthlyPayrollVacations WHERE   (EmployeeNumber = Main.EmployeeNumber) AND (PropertyCode = Main.PropertyCode) AND (VacationTypeCode =  " & QTS(FieldCode) & ") AND (PayMonth =  " & QTS(PayMonth) & ")),0) "
                            Case "VacationBalances"
                                ' The current balance, with no pay month condition.
                                Xe = "ISNULL ((SELECT CurrentBalance FROM EmployeeVacationBalances WHERE (PropertyCode = Main.PropertyCode) AND (EmployeeNumber = Main.EmployeeNumber) AND (VacationTypeCode  = " & QTS(FieldCode) & ")), 0)"
                        End Select

                    End If
                    Expre = Expre & Xe
                Next
                Dim SqlString1 As String = Nothing
                Dim TopPraseCore As String = Nothing

                ' Chart mode caps rows at 20 for payroll data and 100 otherwise; in Report mode
                ' TopPraseCore stays Nothing, which concatenates as an empty string and leaves the
                ' row count unlimited.
                Select Case ReportViewMode
                    Case Reports.ReportViewMode.Chart
                        If FilterMode = Reports.FilterModeEnum.Payroll Then
                            TopPraseCore = " top 20 "
                        Else
                            TopPraseCore = " top 100 "
                        End If
                    Case Reports.ReportViewMode.Report

                End Select

                Select Case FilterMode
                    Case Reports.FilterModeEnum.Payroll
                        SqlString1 = "Select " & TopPraseCore & " Main.ClusterCode,Main.PropertyCode, Main.PayMonth, Main.EmployeeNumber,"
                        ' FieldPosition goes in unquoted as a numeric literal, while the name goes
                        ' through QTS.
                        SqlString1 = SqlString1 & CF.FieldPosition & " as RecordTypeCode,"
                        SqlString1 = SqlString1 & QTS(CF.FieldName) & " as DetailName,"
                        SqlString1 = SqlString1 & Expre & " AS Amount"
                        SqlString1 = SqlString1 & " From MonthlyPayroll AS Main INNER JOIN"
                        SqlString1 = SqlString1 & " PayrollMonths PM on PM.PropertyCode = Main.PropertyCode and PM.PayMonth = Main.PayMonth"
                        SqlString1 = SqlString1 & " Where (Main.ClusterCode =" & QTS(ClusterCode) & ")"
                        SqlString1 = SqlString1 & " AND (Main.PropertyCode =" & QTS(PropertyCode) & ")"
                        If YTD Then
                            ' Year to date: PayMonth is read as two month digits followed by four
                            ' year digits, so a PayMonth starting 05 keeps months 01 to 05 of the
                            ' same year, compared as integers.
                            SqlString1 = SqlString1 & " AND CONVERT(int, LEFT(Main.PayMonth, 2)) <= CONVERT(int," & QTS(Left(PayMonth, 2)) & ") AND RIGHT(Main.PayMonth, 4) =" & QTS(Right(PayMonth, 4))
                        Else
                            SqlString1 = SqlString1 & " AND Main.PayMonth =" & QTS(PayMonth)
                        End If

                    ' These modes read the Employees table, so Payroll tokens name Employees
                    ' columns and the rows carry no PayMonth.
                    Case Reports.FilterModeEnum.Employee, Reports.FilterModeEnum.Department
                        SqlString1 = "Select " & TopPraseCore & " Main.ClusterCode,Main.PropertyCode, Main.EmployeeNumber,"
                        SqlString1 = SqlString1 & CF.FieldPosition & " as RecordTypeCode,"
                        SqlString1 = SqlString1 & QTS(CF.FieldName) & " as DetailName,"
                        SqlString1 = SqlString1 & Expre & " AS Amount"
                        SqlString1 = SqlString1 & " From Employees AS Main"
                        SqlString1 = SqlString1 & " Where (Main.ClusterCode =" & QTS(ClusterCode) & ")"
                        SqlString1 = SqlString1 & " AND (Main.PropertyCode =" & QTS(PropertyCode) & ")"

                End Select
                SqlString = SqlString1
                Command = New SqlCommand
                Command.CommandText = SqlString
                ' The schema and a new connection are fetched for every computed field. The
                ' Finally block closes the connection even when the query fails; the exception
                ' then leaves the method, and the rows merged so far are not returned.
                DBSchema = ST.GetDataBaseSchema(ClusterCode)
                Connection = SQL.SqlConnection.GetConnection(DBSchema.ServerName, DBSchema.DBName, DBSchema.DBLoginName, DBSchema.DBLoginPassword)
                Connection.Open()
                Try
                SqlCommand1 = New SqlClient.SqlCommand
                SqlCommand1.CommandTimeout = 600
                SqlCommand1.Connection = Connection
                SqlAdapter = New SqlDataAdapter(Command.CommandText, Connection)
                Dt = New DataTable
                ' The 600-second timeout is set on the adapter's own select command, the one Fill
                ' runs.
                SqlAdapter.SelectCommand.CommandTimeout = 600
                SqlAdapter.Fill(Dt)
                Finally
                Connection.Close()
                End Try
                ' Merge appends this field's rows to Output, adding any columns Output lacks, so
                ' all fields' rows end up in one table.
                Output.Merge(Dt)
            Next
            Return Output
        End Function

        ''' <summary>
        ''' Wraps the input in single quotes and doubles each quote inside it, so a'b becomes 'a''b'
        ''' and stays one SQL string literal.
        ''' </summary>
        Public Function QTS(Input As String) As Object
            Return "'" & Replace(Input, "'", "''") & "'"
        End Function

    End Module
End Namespace
