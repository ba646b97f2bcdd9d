Imports Raldano.Bayan.EntityFramework

' The payslip's annual vacation data source (PayslipReport.CustomDataSource.vb), built like its VacationBalance sibling.
Namespace Bayan.Business.Reports.CustomReport.DataSource.Payslip
    ''' <summary>
    ''' Report data source exposing the monthly vacation balances (open, added, taken, close) per employee,
    ''' month and vacation type, limited to the report filter.
    ''' </summary>
    Public Class AnnualVacation
        Inherits Base.MonthlyPayroll

        ''' <summary>
        ''' The constructor only hands its five arguments to Base.MonthlyPayroll. GetDataSource
        ''' reads DataContext, FilterView, ClusterCode and PropertyCode, none of which this class
        ''' declares, and it stores nothing of its own.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub

        ''' <summary>
        ''' One row per employee, considered pay month and vacation type in the filter.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' This runs before the query, which keeps only vacations whose PayMonth is in
            ' ConsideredPayrollMonths. A month missing from that list produces no rows.
            AddPayMonthsToList(PeriodEnum.ByPayMonth)
            ' The pay months are listed once so the join below can read each month's number, first
            ' date and last date in memory. A vacation whose pay month is missing here is dropped
            ' by the inner join.
            Dim PayrollMonths = PR.GetPayrollMonths(ClusterCode, PropertyCode, True).ToList()
            ' Vacations are filtered by month and listed before the joins, so both joins run in
            ' memory against FilterView.ToList(). A row needs a filter match on cluster, property,
            ' pay month and employee, and two matching filter rows would return it twice.
            ' MonthName and MonthNameAlternate both format FirstDate with "MMMM", so they hold the
            ' same text. Null balances become 0; for example, Added = Nothing gives 0.
            Return (From MV In FunctionsModule.GetMonthlyPayrollVacations(DataContext, ClusterCode, PropertyCode).Where(Function(x) ConsideredPayrollMonths.Contains(x.PayMonth)).ToList()
                    Join PM In PayrollMonths On MV.PayMonth Equals PM.PayMonth
                    Join F In FilterView.ToList() On MV.ClusterCode Equals F.ClusterCode And MV.PropertyCode Equals F.PropertyCode And MV.PayMonth Equals F.PayMonth And MV.EmployeeNumber Equals F.EmployeeNumber
                    Select New Reports.Views.Custom.Payroll.Payslip.AnnualVacation With {
                        .ClusterCode = MV.ClusterCode,
                        .PropertyCode = MV.PropertyCode,
                        .EmployeeNumber = MV.EmployeeNumber,
                        .PayMonth = MV.PayMonth,
                        .Month = PM.Month.ToString(),
                        .MonthName = PM.FirstDate.ToString("MMMM"),
                        .MonthNameAlternate = PM.FirstDate.ToString("MMMM"),
                        .VacationTypeCode = MV.VacationTypeCode,
                        .VacationTypeName = If(MV.VacationType Is Nothing, Nothing, MV.VacationType.VacationTypeName),
                        .VacationTypeNameAlternate = If(MV.VacationType Is Nothing, Nothing, MV.VacationType.VacationTypeNameAlternate),
                        .OpenBalance = If(MV.OpenBalance, 0D),
                        .CloseBalance = If(MV.CloseBalance, 0D),
                        .Added = If(MV.Added, 0D),
                        .Taken = If(MV.Taken, 0D),
                        .FirstDate = PM.FirstDate,
                        .LastDate = PM.LastDate}).ToList()
        End Function
    End Class
End Namespace
