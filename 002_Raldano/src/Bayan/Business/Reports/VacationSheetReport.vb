' Builds a landscape vacation sheet report over HR data. Filters are checked before any data is
' fetched. The cached PageBreak option ties the other members together: it picks the report
' template, the cross-tab processing method and whether the grouping variables are added. It also
' decides whether three extra lists of admin units are appended to the data source. Those unit
' lists are derived from the daily vacation rows, so each one only holds units that actually
' appear in those rows.
Imports Raldano.Bayan.Business.Reports.ReportViews
Namespace Bayan.Business.Reports
Partial Public Class VacationSheetReport
    Inherits BayanReportBase
    Public Overrides ReadOnly Property MainViews As System.Collections.Generic.List(Of String)
        Get
            ' A new single-entry list is built on every read, holding only the type name of the
            ' row view used as the main data.
            Dim Lst As New List(Of String)()
            Lst.Add(GetType(VacationSheetView).Name)
            Return Lst
        End Get
    End Property

    Private _PageBreak As Boolean?
    Public ReadOnly Property PageBreak() As Boolean
        Get
            ' The nullable field caches the option, so the first read fixes the value for this
            ' instance. It should first be read only after FilterCriteiraObj holds the user's
            ' choices. Otherwise LoadReport, getDatasource, GetProcessMethod and RegisterVariables
            ' would all keep the same stale value.
            If Not _PageBreak.HasValue Then
                _PageBreak = Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.PageBreak)
            End If
            Return _PageBreak
        End Get
    End Property

    Private _ConsiderVacationTypesArray As Boolean?
    Public ReadOnly Property ConsiderVacationTypesArray() As Boolean
        Get
            ' Cached the same way as PageBreak, through the class's default indexer.
            If Not _ConsiderVacationTypesArray.HasValue Then
                _ConsiderVacationTypesArray = Me(MultiSelectionArrays.VacationTypes)
            End If
            Return _ConsiderVacationTypesArray
        End Get
    End Property

#Region "Style"
    Public Overrides ReadOnly Property GetStyle() As Raldano.Bayan.Reports.ReportStyle
        Get
            Return Raldano.Bayan.Reports.ReportStyle.Landscape
        End Get
    End Property
#End Region

#Region "Filter"
    Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property
#End Region

#Region "Datasource"
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' Fails early with a ReportException rather than querying with incomplete filters.
        If Not ValidFilters Then
            Throw New Raldano.Bayan.Entities.Extensions.ReportException()
        End If

        Dim DS As New List(Of IEnumerable)()
        Dim LegendDS = GetLegendDS()
        Dim DailyDS = GetVacationSheetDS()


        ' Order is positional: the daily rows sit at index 0 and the legend at index 1. With page
        ' break on, the level 1, 2 and 3 unit lists follow at indexes 2, 3 and 4.
        DS.Add(DailyDS)
        DS.Add(LegendDS)
        If PageBreak Then
            ' All three unit lists are derived from the already fetched daily rows, so no extra
            ' query is made.
            Dim LevelDS1 = GetLevel1AdminUnitsDS(DailyDS)
            Dim LevelDS2 = GetLevel2AdminUnitsDS(DailyDS)
            Dim LevelDS3 = GetLevel3AdminUnitsDS(DailyDS)

            DS.Add(LevelDS1)
            DS.Add(LevelDS2)
            DS.Add(LevelDS3)
        End If



        Return DS
    End Function
#End Region

#Region "Validation"
    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get
            ' All six values are required. An empty cluster, property or session string fails, as
            ' do a UserID of 0 or a missing start or end date.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse UserID = 0 OrElse Not FromDate.HasValue OrElse Not ToDate.HasValue Then
                Return False
            End If

            Return True
        End Get
    End Property

#End Region

#Region "Constructor"

    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)

    End Sub
#End Region

#Region "Methods"


    Private Function GetLevel1AdminUnitsDS(ByVal VacationSheets As List(Of VacationSheetView)) As List(Of Level1AdminUnitView)
        ' Grouping on the cluster and property codes as well keeps identical unit codes in
        ' different properties apart. For example, five rows for unit A in one property give one
        ' row here, while unit A in a second property gives another.
        Return (From VS In VacationSheets Group By VS.ClusterCode, VS.PropertyCode, VS.Level1UnitCode, VS.Level1UnitName, VS.Level1RecordOrder Into Group Distinct Select New Level1AdminUnitView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .Level1UnitCode = Level1UnitCode, .Level1UnitName = Level1UnitName, .Level1RecordOrder = Level1RecordOrder}).ToList()
    End Function
    Private Function GetLevel2AdminUnitsDS(ByVal VacationSheets As List(Of VacationSheetView)) As List(Of Level2AdminUnitView)
        ' The parent Level1UnitCode is part of the key, so a second-level code that repeats under
        ' two first-level units produces two rows.
        Return (From VS In VacationSheets Group By VS.ClusterCode, VS.PropertyCode, VS.Level1UnitCode, VS.Level2UnitCode, VS.Level2UnitName, VS.Level2RecordOrder Into Group Distinct Select New Level2AdminUnitView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .Level1UnitCode = Level1UnitCode, .Level2UnitCode = Level2UnitCode, .Level2UnitName = Level2UnitName, .Level2RecordOrder = Level2RecordOrder}).ToList()

    End Function
    Private Function GetLevel3AdminUnitsDS(ByVal VacationSheets As List(Of VacationSheetView)) As List(Of Level3AdminUnitView)
        ' Both parent codes are in the key, so each third-level unit row stays linked to its full
        ' chain of parent units.
        Return (From VS In VacationSheets Group By VS.ClusterCode, VS.PropertyCode, VS.Level1UnitCode, VS.Level2UnitCode, VS.Level3UnitCode, VS.Level3UnitName, VS.Level3RecordOrder Into Group Distinct Select New Level3AdminUnitView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .Level1UnitCode = Level1UnitCode, .Level2UnitCode = Level2UnitCode, .Level3UnitCode = Level3UnitCode, .Level3UnitName = Level3UnitName, .Level3RecordOrder = Level3RecordOrder}).ToList()

    End Function
#End Region

#Region "Report Load"
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        ' The template choice must match the data source shape, which gains the three level lists
        ' only when page break is on.
        If PageBreak Then
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.VacationSheetsPageBreak)
        Else
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.VacationSheets)
        End If


    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        If Not PageBreak Then
            Dim DataSet1 As New List(Of String())()
            ' Both branches pass the same single TransactionType entry. They differ only in the
            ' cross-tab class and the Boolean flag, which is False here and True in the page-break
            ' branch.
            Dim dtStatus1() As String = {"TransactionType", "0", "3"}
            DataSet1.Add(dtStatus1)

            Return New ThreeLevelAndEmployeeCrossTab(DataSet1, False)
        Else
            Dim DataSet2 As New List(Of String())()
            Dim dtStatus2() As String = {"TransactionType", "0", "3"}
            DataSet2.Add(dtStatus2)
            Return New VacationSheetPageBreakCrossTab(DataSet2, True)
        End If

    End Function


#End Region

#Region "Register Report Options"
    Public Overrides Sub RegisterDateOptions()
        ' Three date modes are offered, and each one accepts dates outside the period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.FromToDate, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.NumberofMonths, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.FinancialPeriod, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' The flags are combined with Or, so all four grouping levels are registered in one call.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()
        ' The vacation types selection registered here is what ConsiderVacationTypesArray later
        ' reads.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations Or MultiSelectionArrays.VacationTypes)
    End Sub
    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PrintBlankSheet)

    End Sub

    Public Overrides Sub RegisterOtherOptions()
        AddEmployeeStatusOption()
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortingOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub
#End Region

#Region "Titles"
    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' The title always uses the VacationSheets entry, even when the page-break template is
            ' loaded.
            Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.VacationSheets, MainTitleDetailPartEnum.FromToDate)
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
        End Get
    End Property
#End Region

#Region "Register Report Variables"
    Public Overrides Sub RegisterVariables()
        If PageBreak Then
            ' The three admin-unit levels are turned into 1, 2 and 3. Any other grouping, such as
            ' Employee, is passed on as its raw enum value.
            ReportVariables.Add("GroupBy", If(FilterCriteiraObj.GroupingSelectionOption.Value = GroupByOptions.AdminUnitFirstLevel, 1, If(FilterCriteiraObj.GroupingSelectionOption.Value = GroupByOptions.AdminUnitSecondLevel, 2, If(FilterCriteiraObj.GroupingSelectionOption.Value = GroupByOptions.AdminUnitThirdLevel, 3, FilterCriteiraObj.GroupingSelectionOption.Value))))

            ' These variables are added only in page-break mode, the same case that adds the level
            ' lists to the data source.
            ReportVariables.Add("SortGroupBy", Helper.GetSortGroupByOption(FilterCriteiraObj))
            ReportVariables.Add("SortBy", Helper.GetSortByOption(FilterCriteiraObj))
        End If

    End Sub
#End Region


End Class
End Namespace
