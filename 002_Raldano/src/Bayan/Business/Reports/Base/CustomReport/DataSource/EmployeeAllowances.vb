' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CustomReport/DataSource/EmployeeAllowances.vb (the sibling line's report base), in the Bayan types.
Option Explicit On

Namespace Bayan.Business.Reports.CustomReport.DataSource
    ''' <summary>
    ''' Builds a wide DataTable for year-to-date allowance reports, with one row per employee and
    ''' calendar year and one Integer column per allowance of the cluster and property. Rows are
    ''' filled only when YTDBehavior is true; otherwise the table comes back with its columns but no
    ''' rows.
    ''' </summary>
    Public Class EmployeeAllowances
        Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.MonthlyPayroll

        ''' <summary>
        ''' Set once by the constructor and read back through YTDBehavior, which GetDataSource
        ''' checks before loading any data.
        ''' </summary>
        Private _YTD As Boolean

        Public Sub New(ByRef DataContextParameter As Raldano.Bayan.EntityFramework.BayanEntities, _
                       ByRef CommonVeriablesParameter As Raldano.Bayan.Business.Reports.CommonVeriables, _
                       ByRef Lexicon As Raldano.Bayan.Business.Reports.Lexicon, _
                                           ByRef FilterCriteiraObjParameter As Raldano.Bayan.Business.Reports.FilterCriteira, _
                                           ByVal DesginViewParameter As Boolean, ByVal YTDParameter As Boolean)

            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, FilterCriteiraObjParameter, DesginViewParameter)
            Me._YTD = YTDParameter
        End Sub
        Public Overrides ReadOnly Property YTDBehavior() As Boolean
            Get
                Return Me._YTD
            End Get
        End Property
        Public Overrides Function GetDataSource() As Object
            Dim AllowanceRemover As New SpecialCharactersRemover
            ' This list fixes both the extra columns and the order in which each row's cells are
            ' filled, so every row carries a cell for every allowance.
            Dim Allowances As List(Of Entities.Allowance) = ST.GetAllowances(ClusterCode, PropertyCode).ToList

            Dim AllowanceTable As New DataTable("Allowance")
            AllowanceTable.Columns.Add("ClusterCode", GetType(String))
            AllowanceTable.Columns.Add("PropertyCode", GetType(String))
            AllowanceTable.Columns.Add("EmployeeNumber", GetType(String))
            AllowanceTable.Columns.Add("Year", GetType(Integer))

            For AllowanceCount As Integer = 0 To Allowances.Count - 1
                ' Columns are named by passing each allowance name through
                ' SpecialCharactersRemover.Remove, and Columns.Add raises a duplicate-name
                ' exception if two names reduce to the same text.
                AllowanceTable.Columns.Add(AllowanceRemover.Remove(Allowances(AllowanceCount).AllowanceName), GetType(Integer))
            Next
            Dim CurrentYear As Integer
            Dim PreviousYear As Integer
            Dim PreviousMonth As Integer
            If Me.YTDBehavior Then
                ' Fills ConsideredPayrollMonths, which the query on the next line reads, so this
                ' call has to come first.
                Me.CreatePayMonthList(PeriodEnum.ByPayMonth)
                ' Lines with no TotalAmount are dropped here so that the CDbl conversion in the
                ' next query never meets a null amount.
                Dim QueryResult As IQueryable(Of Entities.MonthlyPayrollAllowance) = FunctionsModule.GetMonthlyPayrollAllowances(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, Me.FilterView).Where(Function(Allowance) Allowance.TotalAmount.HasValue)
                ' Each line's amount is multiplied by its payroll's ExchangeRate, then summed per
                ' cluster, property, employee, allowance name and year. The year is the four
                ' characters starting at index 3 of PayMonth. For example, lines of 100 and 150 in
                ' the same year at rate 2 give an Amount of 500. ToList runs the query once, so
                ' the loops below filter in memory.
                Dim AllowancesRecord = QueryResult.Select(Function(MonthlyAllowance) New With {.MonthlyAllowance = MonthlyAllowance, .Year = MonthlyAllowance.PayMonth.Substring(3, 4)}).Select(Function(Allowance) New With {.MonthlyAllowance = Allowance.MonthlyAllowance, .Year = Allowance.Year, .MonthlyAmount = CDbl(Allowance.MonthlyAllowance.TotalAmount) * CDbl(Allowance.MonthlyAllowance.MonthlyPayroll.ExchangeRate)}).GroupBy(Function(Allowance) New With {Key Allowance.MonthlyAllowance.ClusterCode, Key Allowance.MonthlyAllowance.PropertyCode, Key Allowance.MonthlyAllowance.EmployeeNumber, Key Allowance.MonthlyAllowance.Allowance.AllowanceName, Key Allowance.Year}, Function(AllowanceKey, AllowanceGroup) New With {AllowanceKey.ClusterCode, AllowanceKey.PropertyCode, AllowanceKey.EmployeeNumber, AllowanceKey.AllowanceName, AllowanceKey.Year, .AllowanceGroup = AllowanceGroup}).Select(Function(Allowance) New With {.ClusterCode = Allowance.ClusterCode, .PropertyCode = Allowance.PropertyCode, .EmployeeNumber = Allowance.EmployeeNumber, .Year = Allowance.Year, .AllowanceName = Allowance.AllowanceName, .Amount = Allowance.AllowanceGroup.Sum(Function(Record) Record.MonthlyAmount)}).ToList

                ' Only employees with at least one allowance amount in the considered months get
                ' rows.
                Dim Employees As IEnumerable(Of String) = AllowancesRecord.Select(Function(Allowance) Allowance.EmployeeNumber).Distinct

                ' The year span comes from the same index-3, four-character slice of FromPayMonth
                ' and ToPayMonth that was used on PayMonth above.
                CurrentYear = CInt(FromPayMonth.Substring(3, 4))
                PreviousYear = CInt(ToPayMonth.Substring(3, 4))
                ' Holds the count of years after the first one. A span from 2022 to 2024 gives 2,
                ' so the inner loop makes three rows per employee; a To year earlier than the From
                ' year makes none.
                PreviousMonth = PreviousYear - CurrentYear

                For Each Employee In Employees
                    For YearLoop As Integer = 0 To PreviousMonth
                        Dim YearOfAllowance As String = (CurrentYear + YearLoop).ToString
                        ' The years are compared as strings, because Year was kept as text in the
                        ' grouped query.
                        Dim ConsideredAllowancesRecord = AllowancesRecord.Where(Function(Allowance) Allowance.EmployeeNumber = Employee And Allowance.Year = YearOfAllowance).ToList
                        Dim RowAllowance As DataRow = AllowanceTable.NewRow
                        ' Cluster and property come from the report's own selection, not from the
                        ' grouped records.
                        RowAllowance.Item("ClusterCode") = ClusterCode
                        RowAllowance.Item("PropertyCode") = PropertyCode
                        RowAllowance.Item("EmployeeNumber") = Employee
                        RowAllowance.Item("Year") = YearOfAllowance
                        For Each Allowance In Allowances
                            ' SingleOrDefault raises an exception if more than one group matches,
                            ' which can only happen when groups for the same employee, year and
                            ' name differ in cluster or property code.
                            Dim EmployeeRecord = ConsideredAllowancesRecord.SingleOrDefault(Function(YTDEmployeeAllowance) YTDEmployeeAllowance.AllowanceName = Allowance.AllowanceName)
                            ' The cell is addressed through GetOrginalTextMapping of the raw name,
                            ' so that mapping must resolve to the same column name that Remove
                            ' produced when the column was added.
                            Dim AllowanceName As String = AllowanceRemover.GetOrginalTextMapping(Allowance.AllowanceName)
                            If EmployeeRecord Is Nothing Then
                                ' A year with no amount for this allowance shows 0 rather than
                                ' DBNull.
                                RowAllowance.Item(AllowanceName) = 0
                            Else
                                ' The Double sum is stored in an Integer column, so the DataTable
                                ' converts it to a whole number on assignment.
                                RowAllowance.Item(AllowanceName) = EmployeeRecord.Amount
                            End If
                        Next
                        ' A row is added even when every allowance cell is 0, so an employee with
                        ' amounts in only one year still gets a row for each year of the span.
                        AllowanceTable.Rows.Add(RowAllowance)
                    Next
                Next
            End If
            Return AllowanceTable
        End Function
    End Class
End Namespace
