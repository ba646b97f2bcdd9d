' Data methods of the Daltedex allowance and deduction reports:
' each reads the allowance and deduction lines of the considered pay months' payrolls of the
' employees in the report's filter.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports System.Data.Entity

Namespace Daltedex.Business.Reports

Partial Public MustInherit Class DaltedexReportBase
    ''' <summary>
    ''' The allowance lines (Helper.GetPayrollAllowancesDS) of the considered pay months of the employees
    ''' in the filter whose payroll status is selected: "C" keeps payrolls not terminated, "T" terminated ones.
    ''' </summary>
    Protected Function PayrollAllowancesDS(AllowanceType As AllowanceType, HideZeroColumns As Boolean, HideZeroRecords As Boolean, EmployeeStatus As List(Of String)) As List(Of PayrollReportView)
        Return Helper.GetPayrollAllowancesDS(DataContext, Lexicon, ClusterCode, PropertyCode, DisplayAlternateNames, HideZeroColumns, HideZeroRecords, AllowanceType,
                                             ConsideredPayrollMonths, GetFilterView(True)).ToList().
            Where(Function(A) (EmployeeStatus.Contains("C") AndAlso A.Terminated.HasValue AndAlso Not A.Terminated.Value) OrElse
                              (EmployeeStatus.Contains("T") AndAlso A.Terminated.HasValue AndAlso A.Terminated.Value)).ToList()
    End Function
End Class

Partial Public Class AllowancesAndDeductionsByMonthReport
    ''' <summary>
    ''' The allowances (record type 7) and deductions (record type 8) paid in each considered pay month
    ''' (the year up to the pay month), summed over the employees in the filter: one row per record
    ''' type, allowance or deduction, and pay month.
    ''' </summary>
    Private Function GetAllowancesAndDeductionsByMonth() As List(Of PayrollReportView)
        CreatePayMonthList(PeriodEnum.ByPayMonth)
        Dim Filter = GetFilterView(True)
        Dim AllowanceName = Lexicon.GetLexiconText("Allowance")
        Dim DeductionName = Lexicon.GetLexiconText("Deduction")
        Dim Allowances = (From A In FunctionsModule.GetMonthlyPayrollAllowances(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, Filter).Include("Allowance").ToList()
                          Group A By A.PayMonth, A.AllowanceCode Into Group
                          Let Allowance = Group.First().Allowance
                          Select New PayrollReportView With {
                              .ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth,
                              .RecordTypeCode = 7, .RecordTypeName = AllowanceName, .DetailCode = AllowanceCode,
                              .DetailName = If(Allowance Is Nothing, AllowanceCode, If(DisplayAlternateNames, Allowance.AllowanceNameAlternate, Allowance.AllowanceName)),
                              .Amount = Group.Sum(Function(X) If(X.TotalAmount, 0D))}).ToList()
        Dim Deductions = (From D In FunctionsModule.GetMonthlyPayrollDeductions(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, Filter).Include("Deduction").ToList()
                          Group D By D.PayMonth, D.DeductionCode Into Group
                          Let Deduction = Group.First().Deduction
                          Select New PayrollReportView With {
                              .ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .PayMonth = PayMonth,
                              .RecordTypeCode = 8, .RecordTypeName = DeductionName, .DetailCode = DeductionCode,
                              .DetailName = If(Deduction Is Nothing, DeductionCode, If(DisplayAlternateNames, Deduction.DeductionNameAlternate, Deduction.DeductionName)),
                              .Amount = Group.Sum(Function(X) If(X.TotalAmount, 0D))}).ToList()
        Return Allowances.Concat(Deductions).OrderBy(Function(R) R.RecordTypeCode).ThenBy(Function(R) R.DetailCode).
            ThenBy(Function(R) R.PayMonth.Substring(3) & R.PayMonth.Substring(0, 2)).ToList()
    End Function
End Class

End Namespace
