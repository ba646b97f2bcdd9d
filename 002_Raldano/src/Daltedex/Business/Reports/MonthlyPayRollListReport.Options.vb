Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn

Namespace Daltedex.Business.Reports
Partial Public Class MonthlyPayRollListReport : Inherits MonthlyPayrollBase

    ''' <summary>
    ''' One row per employee and measure for the selected pay month, with the hide-zero and report
    ''' view choices of the filter screen.
    ''' </summary>
    Private Function GetMonthlyPayRollListDataSource() As List(Of Payroll.MonthlyPayrollList.Payroll)
        ' Builds the pay month list by pay month before the rows are fetched, the same first step
        ' PayslipReport takes before it reads its data.
        CreatePayMonthList(PeriodEnum.ByPayMonth)
        ' The hide-zero-columns, hide-zero-records and report-view choices are read from
        ' FilterCriteiraObj at call time, and the last argument is always False for this report.
        Return GetMonthlyPayRollAllSalariesDataSource(Helper.GetShowHideZeroColumns(FilterCriteiraObj),
                                                      Helper.getHideZeroRecords(FilterCriteiraObj),
                                                      Helper.GetReportView(FilterCriteiraObj), False)
    End Function

    Public Overrides Sub RegisterOptions()
        ' Offers Hijri dates and the two hide-zero options; GetMonthlyPayRollListDataSource reads
        ' the hide-zero pair back from the same criteria object.
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideZeroRecords)
        AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HideZeroColumns)
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' Sorting offers employee number and employee name, the same two choices as the payslip.
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

End Class
End Namespace
