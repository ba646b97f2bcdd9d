' Builds a report whose data comes from GetMonthlyPendingHoursDS for a cluster and property over a
' date range, and plugs it into the BayanReportBase pipeline. getDatasource first checks
' ValidFilters and throws a ReportException if any required filter is missing. It then returns the
' fetched rows as the only entry of a list of data sources. The Register overrides fill
' FilterCriteiraObj with the date, grouping, selection, sorting, option and print choices.
' GetProcessMethod maps layout panels to header and data roles for a processor that does
' three-level grouping and sorts by employee.
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
    Partial Public Class MonthlyPendingHoursReport
        Inherits BayanReportBase

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.TK
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' The check runs before any fetch, so an incomplete filter fails at once instead of
            ' querying with missing values.
            If Not ValidFilters Then Throw New Global.Raldano.Bayan.Entities.Extensions.ReportException
            Dim retList As New List(Of System.Collections.IEnumerable)
            Dim MonthlyPendingHoursViewList As List(Of ReportViews.MonthlyPendingHoursView) = GetMonthlyPendingHoursDS()
            ' Exactly one data source is returned, so the pending-hours rows sit at index 0 of the
            ' list.
            retList.Add(MonthlyPendingHoursViewList)
            Return retList
        End Function

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' Empty strings count as missing, just like Nothing. Both dates must have values,
                ' but this check does not compare their order.
                If String.IsNullOrEmpty(Me.ClusterCode) OrElse String.IsNullOrEmpty(Me.PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not FromDate.HasValue OrElse Not ToDate.HasValue Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property

        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub


        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Functions.GetReprot(ReportEnum.MonthlyPendingHoursReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Each control type gets its own list before any Add. Reading a key that is not in the
            ' dictionary would throw KeyNotFoundException.
            Dim mapping As New Dictionary(Of ReportControlType, List(Of String))
            mapping(ReportControlType.DetailedHeader) = New List(Of String)
            mapping(ReportControlType.SummarizedHeader) = New List(Of String)
            mapping(ReportControlType.DetailedData) = New List(Of String)

            ' Each of the three roles is mapped to exactly one panel name.
            mapping(ReportControlType.DetailedData).Add("DetailDataBandPanel")

            mapping(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")

            mapping(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")
            Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(mapping)
        End Function

        Public Overrides Sub RegisterDateOptions()
            ' The day, month and range date modes are all enabled, and each accepts dates outside
            ' the period.
            Me.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.DayDate, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            Me.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.MonthDate, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            Me.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.RangeDate, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The flags are combined with Or, so the allowed grouping is the union of three
            ' admin-unit levels plus employee, matching the three-level processor chosen in
            ' GetProcessMethod.
            RegisterGroupOptions(Me.FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes)
        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.RegisterDefualtOptions(Me.FilterCriteiraObj)
            ' Hijri dates are added on top of the default options that were registered just
            ' before.
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(Me.FilterCriteiraObj, OtherOptionsEnum.ReportView)
            ' Besides the report-view choice, the base class adds an employee-status filter.
            AddEmployeeStatusOption()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(Me.FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            Helper.RegisterDefaultSortGroupOptions(Me.FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Employee number is registered before employee name, and these two are the only sort
            ' choices this report offers.
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The main title carries the from/to date part, which relies on the FromDate and
                ' ToDate values that ValidFilters requires.
                Return Me.GetReportMainTitle(ReportEnum.MonthlyPendingHoursReport, MainTitleDetailPartEnum.FromToDate)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' The first subtitle describes the selected employee types, while the second uses
                ' SubTitle2Enum.None.
                Return MyBase.GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                Return MyBase.GetSubTitle(SubTitle2Enum.None)
            End Get
        End Property

    End Class
End Namespace
