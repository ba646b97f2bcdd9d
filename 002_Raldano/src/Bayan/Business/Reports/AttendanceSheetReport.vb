' Produces the attendance-sheet report: it registers its filter options, validates the chosen
' filters, builds the list of data sources, and picks the matching report template, cross-tab
' processor and report variables. Option flags such as page break, summary panel, balances and
' sheet mode are read from FilterCriteiraObj on first access and cached for the life of the
' instance. getDatasource, LoadReport, RegisterVariables and GetProcessMethod each branch on the
' same flags, so a change to one branch usually needs a matching change in the others. When page
' break is on, the admin-unit hierarchy from AdminUnits is cut down to the units that appear in
' the main sheet data.
Imports System.Linq.Expressions
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.Reports
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Reports
Imports Stimulsoft.Report


Namespace Bayan.Business.Reports
Partial Public Class AttendanceSheetReport
    Inherits BayanTKSheetReportBase

    ''' <summary>
    ''' The connection string and source are passed straight to the base report; nothing is read
    ''' from the filters until a property or getDatasource is used.
    ''' </summary>
    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

#Region "Public Properties"
    ''' <summary>
    ''' A single view name is returned, so AttendanceSheetView is the only main view declared for
    ''' this report.
    ''' </summary>
    Public Overrides ReadOnly Property MainViews() As List(Of String)
        Get
            Dim l As New List(Of String)
            l.Add(GetType(AttendanceSheetView).Name)
            Return l
        End Get
    End Property
    Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
        Get
            Return FilterModeEnum.TK
        End Get
    End Property

    Public Property PublicGeneralQry() As List(Of AttendanceSheetView)
    Public Property PublicOtherQry() As List(Of AttendanceSheetView)
    Public Property PublicVacationQry() As List(Of AttendanceSheetView)
    Public Property PublicTotalQry() As List(Of AttendanceSheetView)

    ''' <summary>
    ''' These three fields are refreshed at the start of each getDatasource call from the current
    ''' filters, unlike the cached Nullable-backed properties below.
    ''' </summary>
    Private PrintBlanckSheet As Boolean
    Private EmployeeStatus As List(Of String)
    Private GroupByEmployee As Boolean
    Private _AttendanceSheetMode As Nullable(Of AttendanceSheetMode)
    ''' <summary>
    ''' Lazily cached: the first read fixes the mode, so later changes to FilterCriteiraObj on the
    ''' same instance are not seen.
    ''' </summary>
    Public ReadOnly Property AttendanceSheetMode() As AttendanceSheetMode
        Get
            If Not _AttendanceSheetMode.HasValue Then
                _AttendanceSheetMode = Helper.GetAttendanceSheetMode(FilterCriteiraObj)
            End If
            Return CType(_AttendanceSheetMode, AttendanceSheetMode)
        End Get
    End Property
    Private _PageBreak As Nullable(Of Boolean)
    ''' <summary>
    ''' Cached the same way as AttendanceSheetMode; PageBreak drives the data shape, the template,
    ''' the variables and the processor, so all of them see one consistent value.
    ''' </summary>
    Public ReadOnly Property PageBreak() As Boolean
        Get
            If Not _PageBreak.HasValue Then
                _PageBreak = Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.PageBreak)
            End If
            Return CType(_PageBreak, Boolean)
        End Get
    End Property
    Private _ShowSummeryPanel As Nullable(Of Boolean)
    ''' <summary>
    ''' Cached on first read; outside the two-cell and discrepancy modes it adds the symbols sheet
    ''' plus a separate summary data source.
    ''' </summary>
    Public ReadOnly Property ShowSummeryPanel() As Boolean
        Get
            If Not _ShowSummeryPanel.HasValue Then
                _ShowSummeryPanel = Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.ShowSummeryPanel)
            End If
            Return CType(_ShowSummeryPanel, Boolean)
        End Get
    End Property
    Private _WithBalance As Nullable(Of Boolean)
    ''' <summary>
    ''' Cached on first read; when set, it selects the balances data and template and adds the
    ''' WithSchedule variable.
    ''' </summary>
    Public ReadOnly Property WithBalance() As Boolean
        Get
            If Not _WithBalance.HasValue Then
                _WithBalance = Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.WithBalance)
            End If
            Return CType(_WithBalance, Boolean)
        End Get
    End Property
#End Region

#Region "Data Source Methods"
    ''' <summary>
    ''' Returns the data sources in a fixed order that the templates depend on: the main sheet first
    ''' (plus the summary list when the summary panel applies), then the legend, then three
    ''' admin-unit lists when page break is on. For example, summary panel with page break gives six
    ''' entries (symbols, summary, legend, level 1, level 2, level 3), while the plain case without
    ''' page break gives two.
    ''' </summary>
    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        Dim i_PanelOption As CellOption
        ' Invalid filters stop the build before any query runs; ValidFilters needs cluster,
        ' property, session, both dates and a valid pay month.
        If Not ValidFilters Then Throw New ReportException
        PrintBlanckSheet = Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.PrintBlankSheet)
        EmployeeStatus = Helper.GetEmployeeStatus(FilterCriteiraObj)
        Dim o_GroupOption As Nullable(Of GroupByOptions) = Helper.GetGroupByOption(FilterCriteiraObj)
        ' When no group option is set the nullable comparison yields Nothing, which If treats as
        ' False; so GroupByEmployee is True only when the option exists and equals Employee.
        GroupByEmployee = If(CType(If(o_GroupOption Is Nothing, Nothing, CInt(o_GroupOption)), Integer?) = GroupByOptions.Employee, True, False)

        Dim l_datasource As New List(Of System.Collections.IEnumerable)
        ' The branches are tested in order, so the cell option wins first: with TwoCells chosen,
        ' the plain query is used even if a discrepancy mode, the summary panel or balances is
        ' also selected.
        i_PanelOption = Helper.GetCellOption(FilterCriteiraObj)
        If i_PanelOption = CellOption.TwoCells Then
            Dim l_attSheet As List(Of AttendanceSheetView) = GetAttendanceSheetQry()
            l_datasource.Add(l_attSheet)
        ElseIf AttendanceSheetMode = Global.Raldano.Bayan.Business.Reports.AttendanceSheetMode.Overtime Or AttendanceSheetMode = Global.Raldano.Bayan.Business.Reports.AttendanceSheetMode.TotalExtraHours _
        Or AttendanceSheetMode = Global.Raldano.Bayan.Business.Reports.AttendanceSheetMode.TotalSubtractiveHours Then
            Dim l_AttendanceSheetDiscrepancy As List(Of AttendanceSheetView) = GetAttendanceSheetDiscrepancy()
            l_datasource.Add(l_AttendanceSheetDiscrepancy)
        ElseIf ShowSummeryPanel Then
            Dim l_AttendanceSheetWithSymbols As List(Of AttendanceSheetView) = GetAttendanceSheetWithSymbolsDS()
            l_datasource.Add(l_AttendanceSheetWithSymbols)
            Dim l_ST As List(Of SummeryView) = GetSummeryDS()
            l_datasource.Add(l_ST)
        ElseIf WithBalance Then
            l_datasource.Add(GetAttendanceSheetWithBalancesDS())
        Else
            Dim l_attSheet As List(Of AttendanceSheetView) = GetAttendanceSheetQry()
            l_datasource.Add(l_attSheet)
        End If

        ' The legend is added after the main data in every branch, so its index is 1, or 2 when
        ' the summary list was added.
        Dim l_legend As List(Of LegendView) = LegendList
        l_datasource.Add(l_legend)

        ' The admin-unit lists are built from element 0, which is whatever main list the chosen
        ' branch added first; that list must therefore stay at index 0.
        If PageBreak Then
            Dim l_Level1AdminUnitView As List(Of Level1AdminUnitView) = GetLevel1AdminUnitsDS(l_datasource(0))
            Dim l_Level2AdminUnitView As List(Of Level2AdminUnitView) = GetLevel2AdminUnitsDS(l_datasource(0))
            Dim l_Level3AdminUnitView As List(Of Level3AdminUnitView) = GetLevel3AdminUnitsDS(l_datasource(0))

            l_datasource.Add(l_Level1AdminUnitView)
            l_datasource.Add(l_Level2AdminUnitView)
            l_datasource.Add(l_Level3AdminUnitView)

        End If
        Return l_datasource
    End Function
    Private _AdminUnit As New List(Of AdminUnitLevelsView)
    ''' <summary>
    ''' Builds, once, one row per distinct admin unit with the code, name and record order of its
    ''' level-1, level-2 and level-3 ancestors filled in. The cache is tested by Count, so an empty
    ''' result is rebuilt on every access.
    ''' </summary>
    Public ReadOnly Property AdminUnits() As List(Of AdminUnitLevelsView)
        Get
            If _AdminUnit.Count() = 0 Then
                ' The unit tree, keyed by unit ID, is used to walk up from each unit to its
                ' ancestors.
                Dim m_TreeAdminUnit As Dictionary(Of Integer, AdminUnitView) = Helper.GetThreeLevelAdminUnits(DataContext, FilterCriteiraObj.CommonVeriables.ClusterCode, PropertyCode, DisplayAlternateNames)
                ' Distinct relies on AdminUnitLevelsView equality; rows are projected from a
                ' second call to the same helper, so each UnitID must also be a key in
                ' m_TreeAdminUnit.
                Dim m_DistinctUnits As List(Of AdminUnitLevelsView) = (From AD In _
                                                                               (From KV In Helper.GetThreeLevelAdminUnits(DataContext, FilterCriteiraObj.CommonVeriables.ClusterCode, PropertyCode, DisplayAlternateNames)
                                                                                Select New AdminUnitLevelsView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .UnitID = KV.Key, .UnitCode = KV.Value.UnitCode, .UnitName = KV.Value.UnitName, .UnitLevel = KV.Value.UnitLevel}) Select AD).Distinct.ToList
                Dim m_CurrAdminUnit As AdminUnitView
                For Each l_AdminUnits In m_DistinctUnits
                    m_CurrAdminUnit = m_TreeAdminUnit(l_AdminUnits.UnitID)
                    ' Each level fills its own columns and those of its ancestors. For example,
                    ' unit 30 at level 3 with parent 20 at level 2, whose parent is 10 at level 1,
                    ' gets Level1 from 10, Level2 from 20 and Level3 from 30.
                    If m_CurrAdminUnit.UnitLevel = 1 Then
                        l_AdminUnits.Level1UnitCode = m_CurrAdminUnit.UnitCode
                        l_AdminUnits.Level1UnitName = m_CurrAdminUnit.UnitName
                        l_AdminUnits.Level1RecordOrder = m_CurrAdminUnit.RecordOrder
                    ElseIf m_CurrAdminUnit.UnitLevel = 2 Then
                        ' ParentUnitID is converted to Integer and looked up; a missing parent, or
                        ' a parent ID with no entry in the dictionary, makes the conversion or the
                        ' indexer throw.
                        Dim m_Level1AdminUnit As AdminUnitView = m_TreeAdminUnit(CType(m_CurrAdminUnit.ParentUnitID, Integer))
                        l_AdminUnits.Level1UnitCode = m_Level1AdminUnit.UnitCode
                        l_AdminUnits.Level1UnitName = m_Level1AdminUnit.UnitName
                        l_AdminUnits.Level1RecordOrder = m_Level1AdminUnit.RecordOrder

                        l_AdminUnits.Level2UnitCode = m_CurrAdminUnit.UnitCode
                        l_AdminUnits.Level2UnitName = m_CurrAdminUnit.UnitName
                        l_AdminUnits.Level2RecordOrder = m_CurrAdminUnit.RecordOrder
                    ElseIf m_CurrAdminUnit.UnitLevel = 3 Then
                        Dim m_Level2AdminUnit As AdminUnitView = m_TreeAdminUnit(CType(m_CurrAdminUnit.ParentUnitID, Integer))
                        Dim m_Level1AdminUnit As AdminUnitView = m_TreeAdminUnit(CType(m_Level2AdminUnit.ParentUnitID, Integer))
                        l_AdminUnits.Level1UnitCode = m_Level1AdminUnit.UnitCode
                        l_AdminUnits.Level1UnitName = m_Level1AdminUnit.UnitName
                        l_AdminUnits.Level1RecordOrder = m_Level1AdminUnit.RecordOrder

                        l_AdminUnits.Level2UnitCode = m_Level2AdminUnit.UnitCode
                        l_AdminUnits.Level2UnitName = m_Level2AdminUnit.UnitName
                        l_AdminUnits.Level2RecordOrder = m_Level2AdminUnit.RecordOrder

                        l_AdminUnits.Level3UnitCode = m_CurrAdminUnit.UnitCode
                        l_AdminUnits.Level3UnitName = m_CurrAdminUnit.UnitName
                        l_AdminUnits.Level3RecordOrder = m_CurrAdminUnit.RecordOrder

                    ElseIf m_CurrAdminUnit.UnitLevel > 3 Then
                        Dim m_Level3AdminUnit As AdminUnitView = m_CurrAdminUnit.ParentLevelUnit
                        Dim m_Level2AdminUnit As AdminUnitView = m_TreeAdminUnit(CType(m_Level3AdminUnit.ParentUnitID, Integer))
                        Dim m_Level1AdminUnit As AdminUnitView = m_TreeAdminUnit(CType(m_Level2AdminUnit.ParentUnitID, Integer))

                        l_AdminUnits.Level1UnitCode = m_Level1AdminUnit.UnitCode
                        l_AdminUnits.Level1UnitName = m_Level1AdminUnit.UnitName
                        l_AdminUnits.Level1RecordOrder = m_Level1AdminUnit.RecordOrder

                        l_AdminUnits.Level2UnitCode = m_Level2AdminUnit.UnitCode
                        l_AdminUnits.Level2UnitName = m_Level2AdminUnit.UnitName
                        l_AdminUnits.Level2RecordOrder = m_Level2AdminUnit.RecordOrder

                        l_AdminUnits.Level3UnitCode = m_Level3AdminUnit.UnitCode
                        l_AdminUnits.Level3UnitName = m_Level3AdminUnit.UnitName
                        l_AdminUnits.Level3RecordOrder = m_Level3AdminUnit.RecordOrder
                    End If
                Next
                ' Assigning the built list is what enables the cache; until this runs, _AdminUnit
                ' is the empty list from the field initializer.
                _AdminUnit = m_DistinctUnits
            End If
            Return _AdminUnit
        End Get
    End Property
    ''' <summary>
    ''' Collects the distinct level-1 codes from the sheet rows and keeps the AdminUnits rows whose
    ''' own UnitCode is among them, projecting only the level-1 columns; an empty sheet gives an
    ''' empty list.
    ''' </summary>
    Private Function GetLevel1AdminUnitsDS(ByVal AttendanceSheets As List(Of AttendanceSheetView)) As List(Of Level1AdminUnitView)
        Dim l_UnitCodes As List(Of String) = (From A In AttendanceSheets Select A.Level1UnitCode).Distinct.ToList
        Dim l_UnitDS As List(Of Level1AdminUnitView) = (From U In AdminUnits Where l_UnitCodes.Contains(U.UnitCode) _
                                                        Select New Level1AdminUnitView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .Level1UnitCode = U.Level1UnitCode, .Level1UnitName = U.Level1UnitName, .Level1RecordOrder = U.Level1RecordOrder}).ToList
        Return l_UnitDS
    End Function
    ''' <summary>
    ''' Same filter as the level-1 version but keyed by the rows' level-2 codes, and it carries both
    ''' level-1 and level-2 columns so a template can nest level 2 under level 1.
    ''' </summary>
    Private Function GetLevel2AdminUnitsDS(ByVal AttendanceSheets As List(Of AttendanceSheetView)) As List(Of Level2AdminUnitView)
        Dim l_UnitCodes As List(Of String) = (From A In AttendanceSheets Select A.Level2UnitCode).Distinct.ToList
        Dim l_UnitDS As List(Of Level2AdminUnitView) = (From U In AdminUnits Where l_UnitCodes.Contains(U.UnitCode) Select New Level2AdminUnitView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .Level1UnitCode = U.Level1UnitCode, .Level1UnitName = U.Level1UnitName, .Level1RecordOrder = U.Level1RecordOrder, .Level2UnitCode = U.Level2UnitCode, .Level2UnitName = U.Level2UnitName, .Level2RecordOrder = U.Level2RecordOrder}).ToList
        Return l_UnitDS
    End Function
    ''' <summary>
    ''' Keyed by the rows' level-3 codes and carries all three levels of ancestry for each matched
    ''' unit.
    ''' </summary>
    Private Function GetLevel3AdminUnitsDS(ByVal AttendanceSheets As List(Of AttendanceSheetView)) As List(Of Level3AdminUnitView)
        Dim l_UnitCodes As List(Of String) = (From A In AttendanceSheets Select A.Level3UnitCode).Distinct.ToList
        Dim l_UnitDS As List(Of Level3AdminUnitView) = (From U In AdminUnits Where l_UnitCodes.Contains(U.UnitCode) _
                                                        Select New Level3AdminUnitView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .Level1UnitCode = U.Level1UnitCode, .Level1UnitName = U.Level1UnitName, .Level1RecordOrder = U.Level1RecordOrder, .Level2UnitCode = U.Level2UnitCode, .Level2UnitName = U.Level2UnitName, .Level2RecordOrder = U.Level2RecordOrder, .Level3UnitCode = U.Level3UnitCode, .Level3UnitName = U.Level3UnitName, .Level3RecordOrder = U.Level3RecordOrder}).ToList
        Return l_UnitDS
    End Function
#End Region

#Region "Abstract Properties"
    ''' <summary>
    ''' All six checks must pass; any missing code, session, date or a pay month rejected by
    ''' CheckPayMonth makes getDatasource throw ReportException.
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get

            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) _
            OrElse String.IsNullOrEmpty(SessionID) OrElse (Not FromDate.HasValue) _
                            OrElse (Not ToDate.HasValue) OrElse Not CheckPayMonth(PayMonth) Then Return False

            Return True
        End Get
    End Property
    ''' <summary>
    ''' The master page is loaded only when page break is off.
    ''' </summary>
    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            If Me.PageBreak Then Return False Else Return True
        End Get
    End Property
    ''' <summary>
    ''' With page break on it returns True at once; otherwise every branch of the cell-option switch
    ''' also returns True.
    ''' </summary>
    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            If Me.PageBreak Then Return True

            Dim m_PanelOption As CellOption
            m_PanelOption = Helper.GetCellOption(FilterCriteiraObj)
            Select Case m_PanelOption
                Case CellOption.OneCell
                    Return True
                Case CellOption.TwoCells
                    Return True
                Case Else
                    Return True
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Picks the template from the same flags as getDatasource. With page break on, the summary
    ''' panel outranks balances. With page break off, the summary panel and the sheet mode are not
    ''' checked: balances pick their own template, otherwise the cell option decides, and any other
    ''' cell option returns Nothing.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        If PageBreak Then
            If ShowSummeryPanel Then
                Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.AttendanceSheetWithSymbolsPageBreak)
            ElseIf WithBalance Then
                Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.AttendanceSheetWithBalancesPageBreak)
            Else
                Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.AttendanceSheetPageBreak)
            End If
        Else
            If WithBalance Then
                Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.AttendanceSheetWithBalances)
            Else
                Select Case Helper.GetCellOption(FilterCriteiraObj)
                    Case CellOption.OneCell
                        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.AttendanceSheet1Cell)
                    Case CellOption.TwoCells
                        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.AttendanceSheet2Cell)
                    Case Else
                        Return Nothing
                End Select
            End If
        End If
    End Function
    ''' <summary>
    ''' Variables are added only for the templates that use them: WithSchedule for balances,
    ''' BlankSheet for the page-break summary template, and the grouping and sorting switches for
    ''' every page-break template.
    ''' </summary>
    Public Overrides Sub RegisterVariables()
        If WithBalance Then
            ReportVariables.Add("WithSchedule", Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.WithSchedule))
        End If
        If PageBreak And ShowSummeryPanel Then
            ReportVariables.Add("BlankSheet", Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.PrintBlankSheet))
        End If
        If PageBreak Then
            ' With no group option set, GetValueOrDefault gives 0, so GroupBy becomes "0".
            ReportVariables.Add("GroupBy", CInt(Helper.GetGroupByOption(FilterCriteiraObj).GetValueOrDefault()).ToString)
            ' SortingSelectionOption and SortGroupSelectionOption are read through .Value, so both
            ' must be set whenever page break is on. Any group sorting other than Code or Name
            ' maps to "RecordOrder".
            ReportVariables.Add("SortBy", If(FilterCriteiraObj.SortingSelectionOption.Value = ReportSortingOption.EmployeeNumber, "Code", "Name"))
            ReportVariables.Add("SortGroupBy", If(FilterCriteiraObj.SortGroupSelectionOption.Value = GroupBySortingOptions.Code, "Code", If(FilterCriteiraObj.SortGroupSelectionOption.Value = GroupBySortingOptions.Name, "Name", "RecordOrder")))
        End If
    End Sub

    ''' <summary>
    ''' Builds the cross-tab processor for the chosen layout. Each column spec is a string array
    ''' starting with the field name, followed by two numbers and, for two-cell sheets, a format
    ''' string. The processor choice follows PageBreak first and then the cell option, as LoadReport
    ''' does.
    ''' </summary>
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Dim l_Columns As New List(Of String())
        Dim m_PanelOption As CellOption
        Dim m_InstanceProcessingMethod As BaseProcessingMethod
        If Me.PageBreak Then
            l_Columns.Add(New String() {"TransactionType", 0.ToString, 3.ToString})
            ' The page-break processor receives the three cached flags so it can match whichever
            ' page-break template LoadReport chose.
            m_InstanceProcessingMethod = New AttendanceSheetPageBreakCrossTab(l_Columns, PageBreak, ShowSummeryPanel, WithBalance)
        Else
            m_PanelOption = Helper.GetCellOption(FilterCriteiraObj)
            Select Case m_PanelOption
                Case CellOption.OneCell
                    l_Columns.Add(New String() {"TransactionType", 0.ToString, 3.ToString})
                    m_InstanceProcessingMethod = New ThreeLevelAndEmployeeCrossTab(l_Columns, False)
                Case CellOption.TwoCells
                    ' Both two-cell columns share one currency format expression built with 2 as
                    ' its argument.
                    Dim TotalsCellFormat As String = Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, 2.ToString)
                    l_Columns.Add(New String() {"TransactionType", 1.ToString, 1.ToString, TotalsCellFormat})
                    l_Columns.Add(New String() {"VacationSymbol", 0.ToString, 3.ToString, TotalsCellFormat})

                    ' The True flag separates the two-cell processor from the one-cell processor;
                    ' the one-cell case also passes a single TransactionType column.
                    m_InstanceProcessingMethod = New ThreeLevelAndEmployeeCrossTab(l_Columns, True)
                ' Any cell option other than one or two cells yields no processor, just as
                ' LoadReport yields no template for it.
                Case Else
                    m_InstanceProcessingMethod = Nothing
            End Select
        End If
        Return m_InstanceProcessingMethod
    End Function

#End Region

#Region "Register Reports Options"
    Public Overrides Sub RegisterDateOptions()
        ' The from and to dates and the pay month all accept dates outside the period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.FromDate, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ToDate, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub
    Public Overrides Sub RegisterGroupingOptions()
        ' The grouping choices are combined as flag bits, so the user may group by any of the
        ' three admin-unit levels or by employee.
        RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()
        ' The flags chosen here decide which multi-selection lists the filter offers: employees,
        ' employee types, admin units, occupations and vacation types.
        Dim l_MultiSelectionEnum As MultiSelectionArrays = MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits _
        Or MultiSelectionArrays.Occupations Or MultiSelectionArrays.VacationTypes
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, l_MultiSelectionEnum)
    End Sub
    ''' <summary>
    ''' These options are later read through Helper.IsOptionSelected by the cached properties,
    ''' getDatasource and RegisterVariables; an option not registered here is never offered to the
    ''' user to select.
    ''' </summary>
    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PrintBlankSheet)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.PageBreak)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowSummeryPanel)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.WithBalance)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.WithSchedule)
    End Sub
    Public Overrides Sub RegisterOtherOptions()
        ' AttendanceSheetMode and CellOption are registered as radio-button lists, so only one
        ' value of each can be chosen. Those are the values read by AttendanceSheetMode and
        ' Helper.GetCellOption.
        Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
        AddEmployeeStatusOption()
        Helper.AddOtherOptionsToFilterCriteiraObj(Of AttendanceSheetMode)(FilterCriteiraObj, OtherOptionsEnum.OtherRadioButtonList)
        Helper.AddOtherOptionsToFilterCriteiraObj(Of CellOption)(FilterCriteiraObj, OtherOptionsEnum.OtherRadioButtonList)
        Helper.AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
    End Sub
    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
    End Sub
    Public Overrides Sub RegisterSortingOptions()
        ' Only employee number and employee name are offered; RegisterVariables maps employee
        ' number to "Code" and any other choice to "Name".
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub
#End Region

#Region "Report Specs"
    Public Overrides ReadOnly Property ReportMainTitle() As String
        Get
            ' The main title is the attendance-sheet title followed by the from-to date range.
            Return GetReportMainTitle(ReportEnum.AttendanceSheet, MainTitleDetailPartEnum.FromToDate)
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle1() As String
        Get
            Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle2() As String
        Get
            Return GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property
    Public Overrides ReadOnly Property GetStyle() As Global.Raldano.Bayan.Reports.ReportStyle
        Get
            ' Always landscape, whatever layout or options are chosen.
            Return Global.Raldano.Bayan.Reports.ReportStyle.Landscape
        End Get
    End Property
    ''' <summary>
    ''' Signatures are requested for every layout; SignatureOptions registered in
    ''' RegisterOtherOptions holds the user's signature choices.
    ''' </summary>
    Public Overrides ReadOnly Property LoadSignatures() As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

End Class
End Namespace 'Raldano.Bayan.Business.Reports
