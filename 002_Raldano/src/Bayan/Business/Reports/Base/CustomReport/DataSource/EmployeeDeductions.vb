' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CustomReport/DataSource/EmployeeDeductions.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Entities
Namespace Bayan.Business.Reports.CustomReport.DataSource
    ''' <summary>
    ''' Gives the same table shape as the allowance data source, but for deductions: one row per
    ''' employee and year, and one Integer column per deduction of the cluster and property. Unlike
    ''' that version, it loads data whatever YTDBehavior returns.
    ''' </summary>
    Public Class EmployeeDeductions
        Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.MonthlyPayroll


        ''' <summary>
        ''' Only read back through YTDBehavior; GetDataSource in this class never consults it.
        ''' </summary>
        Private _YTD As Boolean

        Public Sub New(ByRef DataContextParameter As Raldano.Bayan.EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As Raldano.Bayan.Business.Reports.CommonVeriables, ByRef Lexicon As Raldano.Bayan.Business.Reports.Lexicon, ByRef FilterCriteiraObjParameter As Raldano.Bayan.Business.Reports.FilterCriteira, ByVal DesginViewParameter As Boolean, ByVal YTDParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, FilterCriteiraObjParameter, DesginViewParameter)
            _YTD = YTDParameter
        End Sub

        Public Overrides ReadOnly Property YTDBehavior As Boolean
            Get
                Return _YTD
            End Get
        End Property


        Public Overrides Function GetDataSource()
            Dim SpecialCharactersRemover As New SpecialCharactersRemover()
            ' This list drives both the added columns and the per-row fill loop, so each row has a
            ' cell for every deduction.
            Dim Deductions As List(Of Deduction) = ST.GetDeductions(ClusterCode, PropertyCode).ToList

            Dim EmployeeDeductionTable As New DataTable("Deduction")


            EmployeeDeductionTable.Columns.Add("ClusterCode", GetType(System.String))
            EmployeeDeductionTable.Columns.Add("PropertyCode", GetType(System.String))
            EmployeeDeductionTable.Columns.Add("EmployeeNumber", GetType(System.String))
            EmployeeDeductionTable.Columns.Add("Year", GetType(System.Int32))

            For Index = 0 To Deductions.Count - 1
                ' Columns are named by Remove on the deduction name, and Columns.Add raises an
                ' exception if two cleaned names collide.
                EmployeeDeductionTable.Columns.Add(SpecialCharactersRemover.Remove(Deductions(Index).DeductionName), GetType(System.Int32))
            Next

            ' Must run before the query below, which reads ConsideredPayrollMonths.
            CreatePayMonthList(PeriodEnum.ByPayMonth)

            ' Filtering on TotalAmount.HasValue keeps null amounts away from the .Value read in
            ' the next query.
            Dim MonthlyPayrollDeductionRecords = FunctionsModule.GetMonthlyPayrollDeductions(Me.DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, Me.FilterView).Where(Function(Deduction) Deduction.TotalAmount.HasValue)

            ' Multiplies each line by its payroll's ExchangeRate and sums per cluster, property,
            ' employee, deduction name and PayMonth year, taken from characters 3 to 6. For
            ' example, 80 and 20 in one year at rate 1.5 sum to 150. ToList materialises the
            ' result for the in-memory lookups below.
            Dim MonthylPayMonthlly = (From Employee In MonthlyPayrollDeductionRecords
                                      Let Year = Employee.PayMonth.Substring(3, 4)
                                      Select Employee, Year, MonthlyAmount = CDbl(Employee.TotalAmount.Value) * Employee.MonthlyPayroll.ExchangeRate.Value
                                      Group By Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, Employee.Deduction.DeductionName, Year Into DeductionGroup = Group
                                      Select ClusterCode, PropertyCode, EmployeeNumber, Year, DeductionName, Amount = DeductionGroup.Sum(Function(Record) Record.MonthlyAmount)).ToList

            Dim TotalMonthOfStart As Integer = CInt(FromPayMonth.Substring(3, 4))
            Dim TotalMonthOfEnd As Integer = CInt(ToPayMonth.Substring(3, 4))

            ' Holds the number of years after the first, so a From and To year of 2023 gives 0 and
            ' one row per employee.
            Dim TotalMonthRange As Integer = TotalMonthOfEnd - TotalMonthOfStart

            ' Employees come from the grouped results, so someone with no deduction amount in the
            ' months gets no rows.
            For Each EmployeeNumber As String In (From Deduction In MonthylPayMonthlly Select DeductionEmployeeNumber = Deduction.EmployeeNumber).Distinct
                For Index = 0 To TotalMonthRange
                    Dim Year As String = (TotalMonthOfStart + Index).ToString

                    ' Year is text on both sides, matching the string year kept in the query.
                    Dim YTDMonthlyPayMonthlly = MonthylPayMonthlly.Where(Function(Deduction) Deduction.EmployeeNumber = EmployeeNumber And Deduction.Year = Year).ToList

                    Dim MonthlyPayMonthllyTableRow As DataRow = EmployeeDeductionTable.NewRow
                    MonthlyPayMonthllyTableRow("ClusterCode") = ClusterCode
                    MonthlyPayMonthllyTableRow("PropertyCode") = PropertyCode
                    MonthlyPayMonthllyTableRow("EmployeeNumber") = EmployeeNumber
                    MonthlyPayMonthllyTableRow("Year") = Year

                    For Each Deduction In Deductions
                        ' SingleOrDefault throws if two groups share the employee, year and
                        ' deduction name, which is possible only when their cluster or property
                        ' codes differ.
                        Dim EmployeeDeduction = YTDMonthlyPayMonthlly.Where(Function(YTDEmployeeDeduction) YTDEmployeeDeduction.DeductionName = Deduction.DeductionName).SingleOrDefault
                        ' The cell lookup uses GetOrginalTextMapping, which has to yield the same
                        ' name that Remove gave the column.
                        Dim ColumnName As String = SpecialCharactersRemover.GetOrginalTextMapping(Deduction.DeductionName)
                        If EmployeeDeduction Is Nothing Then
                            ' Missing deductions are written as 0, not DBNull.
                            MonthlyPayMonthllyTableRow(ColumnName) = 0
                        Else
                            MonthlyPayMonthllyTableRow(ColumnName) = EmployeeDeduction.Amount
                        End If
                    Next

                    ' A row is added for every year of the span, including years where all
                    ' deductions are 0.
                    EmployeeDeductionTable.Rows.Add(MonthlyPayMonthllyTableRow)
                Next

            Next
            Return EmployeeDeductionTable
        End Function

    End Class
End Namespace
