' Builds payslip deduction rows from monthly payroll deduction records, adding each deduction's
' names from its definition and keeping only pay months that exist as payroll months for the same
' cluster and property. The base class holds the data context, cluster and property codes, filter
' view and the ConsideredPayrollMonths list. GetDataSource must fill that list before it builds
' the queries that read it.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Business.Reports.Views.Custom.Payroll
Namespace Bayan.Business.Reports.CustomReport.DataSource.Payslip
    Public Class Deduction : Inherits Base.MonthlyPayroll

#Region "Constructor"
        ''' <summary>
        ''' Constructor.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean)
            ' Every argument goes straight to the base class, which keeps the shared context and
            ' filter state that GetDataSource reads.
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)

        End Sub
#End Region

#Region "Get Data Source"
        ''' <summary>
        ''' Get Data Source
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' Fills ConsideredPayrollMonths by pay month, and the deduction query and the Where
            ' clause below both read it, so this call must come first.
            AddPayMonthsToList(PeriodEnum.ByPayMonth)


            Dim PayrollMonths As IQueryable(Of PayrollMonth) = PR.GetPayrollMonths(ClusterCode, PropertyCode, True)
            Dim Deductions As IQueryable(Of Raldano.Bayan.Entities.Deduction) = ST.GetDeductions(ClusterCode, PropertyCode)
            Dim MonthlyPayrollDeductions As IQueryable(Of MonthlyPayrollDeduction) = FunctionsModule.GetMonthlyPayrollDeductions(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView)

            ' Both joins are inner, so a deduction record with no matching definition or payroll
            ' month for the same cluster and property is dropped. Null amounts and day counts
            ' become 0: a record with no DeductionDays shows 0 days. ToList runs the query here.
            Dim Query = ( _
                    From MD In MonthlyPayrollDeductions _
                    Join D In Deductions _
                    On New With {.Key0 = MD.ClusterCode, .Key1 = MD.PropertyCode, .Key2 = MD.DeductionCode} _
                    Equals _
                    New With {.Key0 = D.ClusterCode, .Key1 = D.PropertyCode, .Key2 = D.DeductionCode} _
                    Join P In PayrollMonths On New With {.Key0 = MD.ClusterCode, .Key1 = MD.PropertyCode, .Key2 = MD.PayMonth} Equals _
                        New With {.Key0 = P.ClusterCode, .Key1 = P.PropertyCode, .Key2 = P.PayMonth} _
                    Where ConsideredPayrollMonths.Contains(MD.PayMonth) _
                    Select New Reports.Views.Custom.Payroll.Payslip.Deduction With _
                        { _
                            .ClusterCode = MD.ClusterCode, _
                            .PropertyCode = MD.PropertyCode, _
                            .EmployeeNumber = MD.EmployeeNumber, _
                            .DeductionCode = MD.DeductionCode, _
                            .DeductionName = D.DeductionName, _
                            .DeductionNameAlternate = D.DeductionNameAlternate, _
                            .PayMonth = MD.PayMonth, _
                            .TotalAmount = If(MD.TotalAmount.HasValue, MD.TotalAmount, 0), _
                            .DeductionDays = If(MD.DeductionDays.HasValue, MD.DeductionDays, 0), _
                            .CalculatedAmount = If(MD.CalculatedAmount.HasValue, MD.CalculatedAmount, 0), _
                            .CalculatedDeductionDays = If(MD.CalculatedDeductionDays.HasValue, MD.CalculatedDeductionDays, 0), _
                            .DeductionAmount = If(MD.DeductionAmount.HasValue, MD.DeductionAmount, 0) _
                        }).ToList

            ' The result is an already loaded list, returned as Object.
            Return Query
        End Function
#End Region
    End Class
End Namespace
