' The report variables the Daltedex reports register through these helpers (RegisterVariables),
' and the payroll setup's multi-currency flag they and the reports read.
' Each helper adds one entry to ReportVariables, named as the reports' own entries name it.
Namespace Daltedex.Business.Reports

Partial Public MustInherit Class DaltedexReportBase

    Private _UseMultiCurrency As Boolean?
    ''' <summary>
    ''' The payroll setup's multi-currency flag, read once per report instance; False where the property has no setup.
    ''' </summary>
    Public ReadOnly Property UseMultiCurrency As Boolean
        Get
            If _UseMultiCurrency Is Nothing Then _UseMultiCurrency = If(ST.GetPayrollSetup(ClusterCode, PropertyCode)?.UseMutiCurrency, False)
            Return _UseMultiCurrency
        End Get
    End Property

    Protected Sub AddDisplayAlternateNamesVariable()
        ReportVariables("DisplayAlternateNames") = DisplayAlternateNames
    End Sub

    Protected Sub AddEmployeeNamesModeVariable()
        ReportVariables("EmployeeNamesMode") = CInt(EmployeeNamesMode)
    End Sub

    Protected Sub AddSortByEmployeeNumberVariable()
        ReportVariables("SortByCode") = (Helper.GetSortByOption(FilterCriteiraObj) = ReportSortingOption.EmployeeNumber)
    End Sub

    Protected Sub AddSortGroupByEmployeeNumberVariable()
        ReportVariables("SortGroupByCode") = (Helper.GetSortGroupByOption(FilterCriteiraObj) = GroupBySortingOptions.Code)
    End Sub

    Protected Sub AddUseMultiCurrencyVariable()
        ReportVariables("MultiCurrency") = UseMultiCurrency
    End Sub

    Protected Sub AddGroupByVariable()
        ReportVariables("GroupBy") = CInt(If(Helper.GetGroupByOption(FilterCriteiraObj), 0))
    End Sub

    Protected Sub AddSummarizedVariable()
        ReportVariables("IsSummarized") = (Helper.GetReportView(FilterCriteiraObj) = ReportType.Summarized)
    End Sub

    Protected Sub AddDateAndTimeFormatVeriables()
        ReportVariables("DateFormat") = Helper.GetStringFormatExpression(Helper.StringFormatEnum.Date)
        ReportVariables("TimeFormat") = "HH:mm"
    End Sub

    Protected Sub AddMasterCurrencyFormatVeriables()
        ' Nothing where the property has no master currency (see MasterCurrency).
        ReportVariables("CurrencyFormat") = MasterCurrency?.CurrencyFormat
        ReportVariables("CurrencyDecimals") = MasterCurrency?.CurrencyDecimals
    End Sub

End Class

End Namespace
