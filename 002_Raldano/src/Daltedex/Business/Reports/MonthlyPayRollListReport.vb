' Builds the data source for the monthly payroll list report and declares the report's fixed
' settings and filter options to its base class. getDatasource checks ValidFilters first, then
' wraps the payroll row list in a single-element list for the report engine.
' GetMonthlyPayRollAllSalariesDataSource turns each employee's payroll summary into one row per
' salary measure. Each row gets a record type code and a localized caption, and zero-value
' employees or rows can be dropped. The Register methods add the pay-month date choice, grouping
' levels and multi-selection arrays to FilterCriteiraObj, while the read-only properties fix the
' master page, styles and layout used.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn

Namespace Daltedex.Business.Reports
Partial Public Class MonthlyPayRollListReport : Inherits MonthlyPayrollBase

#Region "Overrides"


    ''' <summary>
    ''' The result always holds exactly one enumerable, the payroll row list, because the override's
    ''' contract returns a list of data sets rather than a single sequence.
    ''' </summary>
    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)

        ' Validation runs before any data is queried, so a request missing its cluster, property,
        ' session or a pay month that CheckPayMonth accepts raises ReportException and never
        ' reaches the queries.
        If ValidFilters = False Then
            Throw New Entities.Extensions.ReportException()

        End If

        Dim result As New List(Of System.Collections.IEnumerable)


        ' Row building is delegated to GetMonthlyPayRollListDataSource; this method adds only the
        ' validation and the wrapping around its result.
        Dim lstResult As List(Of Payroll.MonthlyPayrollList.Payroll) = GetMonthlyPayRollListDataSource()
        result.Add(lstResult)

        Return result

    End Function

#End Region
#Region "Main Functions"


    ''' <summary>
    ''' Flattens each employee's payroll summary into separate rows, one per salary measure, so the
    ''' report can lay the measures out as detail lines or columns. HideZeroRecords drops whole
    ''' employees, HideZeroColumns drops single zero-amount rows, ReportType.Summarized adds a
    ''' head-count row per employee, and PayRollSheet picks the caption style for every row.
    ''' </summary>
    Public Function GetMonthlyPayRollAllSalariesDataSource(ByVal HideZeroColumns As Boolean, ByVal HideZeroRecords As Boolean,
                                       ByVal ReportType As ReportType, ByVal PayRollSheet As Boolean) As List(Of Payroll.MonthlyPayrollList.Payroll)

        ' Single-word captions, used only when PayRollSheet is True; pairs of them are joined with
        ' vbNewLine so the caption spans two lines, for example Working then Days.
        Dim Working As String = Lexicon.GetLexiconText("Working")
        Dim Days As String = Lexicon.GetLexiconText("Days")
        Dim Head As String = Lexicon.GetLexiconText("Head")
        Dim Count As String = Lexicon.GetLexiconText("Count")

        ' Each measure row stores one of these codes in RecordTypeCode. This lets the report tell
        ' measures apart without relying on DetailName, whose text depends on the lexicon and on
        ' PayRollSheet. Basic salary rows use recordBasicCount (3).
        Dim recordBasic = 1
        Dim recordBasicDays = 2
        Dim recordBasicCount = 3
        Dim recordActualBasic = 4
        Dim recordDue = 5
        Dim recordNet = 12
        Dim recordGross = 9
        Dim recordTotalAllowances = 8
        Dim recordTotalDeductions = 11

        Dim recordPaidLeaves = 6

        Dim Basic As String = Lexicon.GetLexiconText("Basic")
        Dim ActualBasic As String = Lexicon.GetLexiconText("ActualBasic")
        Dim Salary As String = Lexicon.GetLexiconText("Salary")
        Dim Due As String = Lexicon.GetLexiconText("Due")
        Dim Gross As String = Lexicon.GetLexiconText("Gross")
        Dim Net As String = Lexicon.GetLexiconText("Net")
        Dim Total As String = Lexicon.GetLexiconText("Total")
        Dim Allowances As String = Lexicon.GetLexiconText("Allowances")
        Dim Deductions As String = Lexicon.GetLexiconText("Deductions")
        Dim Paid As String = Lexicon.GetLexiconText("Paid")

        Dim Leaves As String = Lexicon.GetLexiconText("Leaves")


        ' Combined captions used when PayRollSheet is False. Each comes from its own lexicon entry
        ' rather than being joined from the single words above.
        Dim WorkingDays As String = Lexicon.GetLexiconText("WorkingDays")
        Dim HeadCount As String = lexicon.GetLexiconText("HeadCount")

        Dim BasicSalary As String = Lexicon.GetLexiconText("BasicSalary")
        Dim ActualBasicSalary As String = Lexicon.GetLexiconText("ActualBasicSalary")
        Dim DueSalary As String = Lexicon.GetLexiconText("DueSalary")
        Dim GrossSalary As String = Lexicon.GetLexiconText("GrossSalary")
        Dim NetSalary As String = Lexicon.GetLexiconText("NetSalary")
        Dim TotalAllowances As String = Lexicon.GetLexiconText("TotalAllowances")
        Dim TotalDeductions As String = Lexicon.GetLexiconText("TotalDeductions")

        Dim PaidLeaves As String = Lexicon.GetLexiconText("PaidLeaves")


        ' All sources are scoped by ClusterCode and PropertyCode, and payrolls are further limited
        ' to ConsideredPayrollMonths before being combined.
        Dim Payrolls As IQueryable(Of MonthlyPayroll) = GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths)
        Dim Employees = ST.GetEmployees(ClusterCode, PropertyCode, True)
        Dim Grades = ST.GetGrades(ClusterCode, PropertyCode)
        Dim Occupations = ST.GetOccupations(ClusterCode, PropertyCode)

        ' The helper view combines payrolls, employees, occupations and grades under FilterView.
        ' Each element supplies the names, currency fields, pay month and amounts that the loop
        ' below puts into the rows.
        Dim MonthlyPayrollListHelperView As IQueryable(Of MonthlyPayrollListHelperView) = GetMonthlyPayrollListHelperView(Payrolls, Employees, Occupations, Grades, FilterView)
        ' With HideZeroRecords, an employee is kept when either net salary or total deductions is
        ' nonzero. For example, net 0 and deductions 0 is dropped, while net 0 and deductions 50
        ' is kept. Without the flag the predicate is True for every element. ToList runs the query
        ' once, so the loop works on a fixed list.
        Dim MonthlyPayrolListHelper As List(Of MonthlyPayrollListHelperView) = MonthlyPayrollListHelperView.Where(Function(Employee) (If(HideZeroRecords, Employee.NetSalary <> 0 Or Employee.TotalDeductions <> 0, True))).ToList()

        ' Each measure collects its rows in its own list. The final list is then ordered by
        ' measure first and employee second, instead of interleaving all measures for one
        ' employee.
        Dim dtSource As List(Of Payroll.MonthlyPayrollList.Payroll) = New List(Of Payroll.MonthlyPayrollList.Payroll)

        Dim dtSource1 As List(Of Payroll.MonthlyPayrollList.Payroll) = New List(Of Payroll.MonthlyPayrollList.Payroll)
        Dim dtSource2 As List(Of Payroll.MonthlyPayrollList.Payroll) = New List(Of Payroll.MonthlyPayrollList.Payroll)
        Dim dtSource3 As List(Of Payroll.MonthlyPayrollList.Payroll) = New List(Of Payroll.MonthlyPayrollList.Payroll)
        Dim dtSource4 As List(Of Payroll.MonthlyPayrollList.Payroll) = New List(Of Payroll.MonthlyPayrollList.Payroll)
        Dim dtSource5 As List(Of Payroll.MonthlyPayrollList.Payroll) = New List(Of Payroll.MonthlyPayrollList.Payroll)
        Dim dtSource6 As List(Of Payroll.MonthlyPayrollList.Payroll) = New List(Of Payroll.MonthlyPayrollList.Payroll)
        Dim dtSource7 As List(Of Payroll.MonthlyPayrollList.Payroll) = New List(Of Payroll.MonthlyPayrollList.Payroll)
        Dim dtSource8 As List(Of Payroll.MonthlyPayrollList.Payroll) = New List(Of Payroll.MonthlyPayrollList.Payroll)
        Dim dtSource9 As List(Of Payroll.MonthlyPayrollList.Payroll) = New List(Of Payroll.MonthlyPayrollList.Payroll)
        Dim dtSource10 As List(Of Payroll.MonthlyPayrollList.Payroll) = New List(Of Payroll.MonthlyPayrollList.Payroll)


        ' Every kept employee yields eight rows, plus a ninth head-count row in Summarized mode.
        ' All of them share the employee's identity, pay month and currency fields, have an empty
        ' DetailCode, and differ only in Amount, RecordTypeCode and DetailName.
        For Each Employee As MonthlyPayrollListHelperView In MonthlyPayrolListHelper
            If ReportType = ReportType.Summarized Then
                ' The head-count row carries Amount 1, so a total of these rows over any group
                ' equals the number of employees in it. Because this amount is never zero,
                ' HideZeroColumns never removes it.
                dtSource1.Add(New Payroll.MonthlyPayrollList.Payroll With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                                 .EmployeeNumber = Employee.EmployeeNumber, .EmployeeShortName = Employee.EmployeeShortName,
                                                                 .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                                 .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                                 .EmployeeFullName = Employee.EmployeeFullName, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                                 .EmployeeUnitID = Employee.EmployeeUnitID, .Amount = 1, .PayMonth = Employee.PayMonth,
                                                                 .CurrencyCode = Employee.CurrencyCode, .CurrencyName = Employee.CurrencyName,
                                                                 .CurrencyNameAlternate = Employee.CurrencyNameAlternate, .CurrencyDecimals = Employee.CurrencyDecimals, .RecordTypeCode = recordBasic, .DetailCode = "", .DetailName = If(PayRollSheet, Head & vbNewLine & Count, HeadCount)})
            End If
            ' Working days row, code 2. With HideZeroColumns an employee with 0 working days loses
            ' only this row, and their other measures stay.
            dtSource2.Add(New Payroll.MonthlyPayrollList.Payroll With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                             .EmployeeNumber = Employee.EmployeeNumber, .EmployeeShortName = Employee.EmployeeShortName,
                                                             .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                             .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                             .EmployeeFullName = Employee.EmployeeFullName, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                             .EmployeeUnitID = Employee.EmployeeUnitID, .Amount = Employee.WorkingDays, .PayMonth = Employee.PayMonth,
                                                             .CurrencyCode = Employee.CurrencyCode, .CurrencyName = Employee.CurrencyName,
                                                             .CurrencyNameAlternate = Employee.CurrencyNameAlternate, .CurrencyDecimals = Employee.CurrencyDecimals, .RecordTypeCode = recordBasicDays, .DetailCode = "", .DetailName = If(PayRollSheet, Working & vbNewLine & Days, WorkingDays)})
            ' Basic salary row; its Amount is the employee's BasicSalary, tagged with code 3.
            dtSource3.Add(New Payroll.MonthlyPayrollList.Payroll With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                             .EmployeeNumber = Employee.EmployeeNumber, .EmployeeShortName = Employee.EmployeeShortName,
                                                             .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                             .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                             .EmployeeFullName = Employee.EmployeeFullName, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                             .EmployeeUnitID = Employee.EmployeeUnitID, .Amount = Employee.BasicSalary, .PayMonth = Employee.PayMonth,
                                                             .CurrencyCode = Employee.CurrencyCode, .CurrencyName = Employee.CurrencyName,
                                                             .CurrencyNameAlternate = Employee.CurrencyNameAlternate, .CurrencyDecimals = Employee.CurrencyDecimals, .RecordTypeCode = recordBasicCount, .DetailCode = "", .DetailName = If(PayRollSheet, Basic & vbNewLine & Salary, BasicSalary)})
            ' Actual basic salary row, code 4, kept as a separate measure from the basic salary
            ' above.
            dtSource4.Add(New Payroll.MonthlyPayrollList.Payroll With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                             .EmployeeNumber = Employee.EmployeeNumber, .EmployeeShortName = Employee.EmployeeShortName,
                                                             .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                             .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                             .EmployeeFullName = Employee.EmployeeFullName, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                             .EmployeeUnitID = Employee.EmployeeUnitID, .Amount = Employee.ActualBasicSalary, .PayMonth = Employee.PayMonth,
                                                             .CurrencyCode = Employee.CurrencyCode, .CurrencyName = Employee.CurrencyName,
                                                             .CurrencyNameAlternate = Employee.CurrencyNameAlternate, .CurrencyDecimals = Employee.CurrencyDecimals, .RecordTypeCode = recordActualBasic, .DetailCode = "", .DetailName = If(PayRollSheet, ActualBasic & vbNewLine & Salary, ActualBasicSalary)})
            ' Due salary row, code 5.
            dtSource5.Add(New Payroll.MonthlyPayrollList.Payroll With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                             .EmployeeNumber = Employee.EmployeeNumber, .EmployeeShortName = Employee.EmployeeShortName,
                                                             .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                             .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                             .EmployeeFullName = Employee.EmployeeFullName, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                             .EmployeeUnitID = Employee.EmployeeUnitID, .Amount = Employee.DueSalary, .PayMonth = Employee.PayMonth,
                                                             .CurrencyCode = Employee.CurrencyCode, .CurrencyName = Employee.CurrencyName,
                                                             .CurrencyNameAlternate = Employee.CurrencyNameAlternate, .CurrencyDecimals = Employee.CurrencyDecimals, .RecordTypeCode = recordDue, .DetailCode = "", .DetailName = If(PayRollSheet, Due & vbNewLine & Salary, DueSalary)})


            ' Total allowances row, code 8, placed before gross in the final order.
            dtSource6.Add(New Payroll.MonthlyPayrollList.Payroll With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                             .EmployeeNumber = Employee.EmployeeNumber, .EmployeeShortName = Employee.EmployeeShortName,
                                                             .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                             .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                             .EmployeeFullName = Employee.EmployeeFullName, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                             .EmployeeUnitID = Employee.EmployeeUnitID, .Amount = Employee.TotalAllowances, .PayMonth = Employee.PayMonth,
                                                             .CurrencyCode = Employee.CurrencyCode, .CurrencyName = Employee.CurrencyName,
                                                             .CurrencyNameAlternate = Employee.CurrencyNameAlternate, .CurrencyDecimals = Employee.CurrencyDecimals, .RecordTypeCode = recordTotalAllowances, .DetailCode = "", .DetailName = If(PayRollSheet, Total & vbNewLine & Allowances, TotalAllowances)})

            ' Gross salary row, code 9.
            dtSource7.Add(New Payroll.MonthlyPayrollList.Payroll With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                 .EmployeeNumber = Employee.EmployeeNumber, .EmployeeShortName = Employee.EmployeeShortName,
                                                 .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                 .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                 .EmployeeFullName = Employee.EmployeeFullName, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                 .EmployeeUnitID = Employee.EmployeeUnitID, .Amount = Employee.GrossSalary, .PayMonth = Employee.PayMonth,
                                                 .CurrencyCode = Employee.CurrencyCode, .CurrencyName = Employee.CurrencyName,
                                                 .CurrencyNameAlternate = Employee.CurrencyNameAlternate, .CurrencyDecimals = Employee.CurrencyDecimals, .RecordTypeCode = recordGross, .DetailCode = "", .DetailName = If(PayRollSheet, Gross & vbNewLine & Salary, GrossSalary)})

            ' Total deductions row, code 11. This is the same TotalDeductions value that
            ' HideZeroRecords tests.
            dtSource8.Add(New Payroll.MonthlyPayrollList.Payroll With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                 .EmployeeNumber = Employee.EmployeeNumber, .EmployeeShortName = Employee.EmployeeShortName,
                                                 .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                 .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                 .EmployeeFullName = Employee.EmployeeFullName, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                 .EmployeeUnitID = Employee.EmployeeUnitID, .Amount = Employee.TotalDeductions, .PayMonth = Employee.PayMonth,
                                                 .CurrencyCode = Employee.CurrencyCode, .CurrencyName = Employee.CurrencyName,
                                                 .CurrencyNameAlternate = Employee.CurrencyNameAlternate, .CurrencyDecimals = Employee.CurrencyDecimals, .RecordTypeCode = recordTotalDeductions, .DetailCode = "", .DetailName = If(PayRollSheet, Total & vbNewLine & Deductions, TotalDeductions)})

            ' Net salary row, code 12. This is the same NetSalary value that HideZeroRecords
            ' tests.
            dtSource10.Add(New Payroll.MonthlyPayrollList.Payroll With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode,
                                                .EmployeeNumber = Employee.EmployeeNumber, .EmployeeShortName = Employee.EmployeeShortName,
                                                .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                                                .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                                                .EmployeeFullName = Employee.EmployeeFullName, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                                                .EmployeeUnitID = Employee.EmployeeUnitID, .Amount = Employee.NetSalary, .PayMonth = Employee.PayMonth,
                                                .CurrencyCode = Employee.CurrencyCode, .CurrencyName = Employee.CurrencyName,
                                                .CurrencyNameAlternate = Employee.CurrencyNameAlternate, .CurrencyDecimals = Employee.CurrencyDecimals, .RecordTypeCode = recordNet, .DetailCode = "", .DetailName = If(PayRollSheet, Net & vbNewLine & Salary, NetSalary)})
        Next


        ' Concatenation order fixes the row order the report receives: working days, basic, actual
        ' basic, due, allowances, gross, deductions, net, and head count last. Reordering these
        ' calls changes how measures are sequenced in the output.
        dtSource.AddRange(dtSource2)
        dtSource.AddRange(dtSource3)
        dtSource.AddRange(dtSource4)
        dtSource.AddRange(dtSource5)
        dtSource.AddRange(dtSource6)
        dtSource.AddRange(dtSource7)
        dtSource.AddRange(dtSource8)
        dtSource.AddRange(dtSource10)
        dtSource.AddRange(dtSource9)
        ' The same ReportType check both builds and appends the head-count rows, so outside
        ' Summarized mode no head-count row appears.
        If ReportType = ReportType.Summarized Then
            dtSource.AddRange(dtSource1)
        End If
        ' HideZeroColumns filters single rows by Amount after concatenation, keeping the
        ' measure-then-employee order. For example, an employee's 0 allowance row disappears while
        ' their gross and net rows remain. When the flag is False, the unfiltered list itself is
        ' returned.
        Return If(HideZeroColumns = True, dtSource.Where(Function(item) item.Amount <> 0).ToList(), dtSource)


    End Function

#End Region
#Region "Validate Filters"


    ''' <summary>
    ''' Filters are valid only when ClusterCode, PropertyCode and SessionID are non-empty and
    ''' CheckPayMonth accepts PayMonth. OrElse stops at the first failing check, so CheckPayMonth
    ''' runs only when the three strings are present.
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get

            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth) Then
                Return False
            End If

            Return True

        End Get
    End Property

#End Region
#Region "flags"

    ''' <summary>
    ''' Passes the connection string and source straight to the base report; this class sets up no
    ''' state of its own.
    ''' </summary>
    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    ''' <summary>
    ''' Returns True unconditionally, so the base class loads the master page for every run of this
    ''' report.
    ''' </summary>
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Returns the report definition as bytes, looked up by ReportEnum.MonthlyPayRollList.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.MonthlyPayRollList)
    End Function

    ''' <summary>
    ''' Always True, so styles are applied, and GetStyle below fixes which one.
    ''' </summary>
    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Fixed to ReportStyle.Style5 regardless of filters or report type.
    ''' </summary>
    Public Overrides ReadOnly Property GetStyle As Raldano.Daltedex.Reports.ReportStyle
        Get
            Return Raldano.Daltedex.Reports.ReportStyle.Style5
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, so this report supplies no BaseProcessingMethod object.
    ''' </summary>
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function

    Public Overrides Sub RegisterDateOptions()

        ' Only one date option is registered: the selected pay month, enabled and allowed to fall
        ' outside the period. The second constructor argument is passed as Nothing.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.SelectedPayMonth,
                                                                         Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True,
                                                                         .Enable = True}))
    End Sub


    Public Overrides Sub RegisterGroupingOptions()
        ' Grouping options are bit flags combined with Or, so all three admin unit levels and
        ' employee grouping are offered together in one call.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or
                                   GroupByOptions.AdminUnitSecondLevel Or
                                   GroupByOptions.AdminUnitThirdLevel Or
                                    GroupByOptions.Employee)

    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Employee types and admin units are offered as multi-selection filters, again passed as
        ' flags combined with Or.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or
                                             MultiSelectionArrays.AdminUnits)
    End Sub

#End Region

End Class
End Namespace
