Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.Reports.CustomReport.DataSource
    Partial Public Class MonthlyPayrollList
        Inherits Base.MonthlyPayroll

        ''' <summary>The amount that HideZeroColumns drops.</summary>
        Private Const ZeroValue As Decimal = 0

        ''' <summary>
        ''' Reads the hide-zero and report-view choices from the filter criteria; the design view
        ''' takes the detailed view with nothing hidden.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
            If DesginView Then
                ReportType = ReportType.Detailed
            Else
                HideZeroColumns = Helper.GetShowHideZeroColumns(FilterCriteiraObj)
                HideZeroRecords = Helper.getHideZeroRecords(FilterCriteiraObj)
                ReportType = Helper.GetReportView(FilterCriteiraObj)
            End If
        End Sub

        ''' <summary>One row per employee and measure for the considered pay months.</summary>
        Public Overrides Function GetDataSource() As Object
            AddPayMonthsToList(PeriodEnum.ByPayMonth)
            Return GetMonthlyPayRollAllSalariesDataSource(HideZeroColumns, HideZeroRecords, ReportType, False)
        End Function
    End Class
End Namespace
