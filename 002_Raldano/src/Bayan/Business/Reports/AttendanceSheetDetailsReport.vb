' Builds the attendance sheet details report: it registers its filter options, checks the filters,
' assembles the datasets and picks the layout and processing method. getDatasource loads either
' plain detail rows or rows with working details, then appends the legend. When the page-break
' option is on, it also derives three administrative-unit level lists from those rows. Two flags,
' ShowWorkingDetails and PageBreak, are read from the filter criteria on first use and cached.
' They decide the template LoadReport returns, the cross-tab GetProcessMethod builds,
' LoadMasterPage, and whether RegisterVariables adds the master-page variables.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities
Namespace Bayan.Business.Reports
Public Class AttendanceSheetDetailsReport
    Inherits BayanTKSheetReportBase
    ''' <summary>
    ''' Employee status values captured in getDatasource from the filter criteria;
    ''' GetAttendanceSheetDetails reads this, so it is only filled after getDatasource has run.
    ''' </summary>
    Dim EmployeeStatus As List(Of String)

    ''' <summary>
    ''' Whether the Print Blank Sheet option was selected, set in getDatasource and passed on to the
    ''' detail query.
    ''' </summary>
    Dim PrintBlanckSheet As Boolean

#Region "ReportOptionsInitialization"

    ''' <summary>
    ''' A single main view, named after the detail row type, is exposed to the report host.
    ''' </summary>
    Public Overrides ReadOnly Property MainViews As System.Collections.Generic.List(Of String)
        Get
            Dim tmpList As New List(Of String)

            tmpList.Add(GetType(ReportViews.AttendanceSheetDetailsView).Name)
            Return tmpList
        End Get
    End Property

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.TK
        End Get
    End Property

    ''' <summary>
    ''' Builds a positional list of datasets: index 0 holds the detail rows and index 1 the legend.
    ''' Indexes 2 to 4 hold the level 1, 2 and 3 admin units, and are added only when page breaks
    ''' are on. Invalid filters stop the build with a ReportException before any query runs.
    ''' </summary>
    Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
        If Not ValidFilters Then
            Throw New ReportException()
        End If

        Dim startTime As DateTime = Now

        ' Both fields must be set before the detail query below, because GetAttendanceSheetDetails
        ' reads them rather than taking arguments.
        Me.EmployeeStatus = Helper.GetEmployeeStatus(Me.FilterCriteiraObj)

        Me.PrintBlanckSheet = Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.PrintBlankSheet)
        Dim returnList As New List(Of System.Collections.IEnumerable)
        Dim tmpAttendanceSheetDetails As Object

        ' The working-details variant is chosen once from the cached flag, so the same rows feed
        ' both the report and the admin-unit grouping below.
        If GetShowWorkingDetails Then
            tmpAttendanceSheetDetails = GetAttendanceSheetDetailsWithWorkingDetails()
        Else
            tmpAttendanceSheetDetails = GetAttendanceSheetDetails()

        End If

        returnList.Add(tmpAttendanceSheetDetails)
        Dim LegendList = Me.LegendList
        returnList.Add(LegendList)
        ' The admin-unit lists are derived from the first dataset, so it must convert to a List(Of
        ' AttendanceSheetDetailsView) at run time when passed in.
        If PageBreak Then
            Dim Level1AdminUnits As List(Of ReportViews.Level1AdminUnitView) = _
                GetLevel1AdminUnitsDS(returnList(0))

            Dim Level2AdminUnits As List(Of ReportViews.Level2AdminUnitView) = _
                GetLevel2AdminUnitsDS(returnList(0))

            Dim Level3AdminUnits As List(Of ReportViews.Level3AdminUnitView) = _
                GetLevel3AdminUnitsDS(returnList(0))

            returnList.Add(Level1AdminUnits)
            returnList.Add(Level2AdminUnits)
            returnList.Add(Level3AdminUnits)
        End If

        Dim endTime As DateTime = Now
        Dim difference As TimeSpan = endTime.Subtract(startTime)
        Dim seconds = difference.TotalMilliseconds
        Return returnList
    End Function

    ''' <summary>
    ''' Valid only when cluster, property and session are non-empty, both dates are present, the pay
    ''' month passes CheckPayMonth and a non-zero user ID is set; any one failing makes the whole
    ''' check False.
    ''' </summary>
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            If (String.IsNullOrEmpty(Me.ClusterCode) OrElse String.IsNullOrEmpty(Me.PropertyCode)) _
           OrElse (String.IsNullOrEmpty(Me.SessionID) OrElse Not Me.FromDate.HasValue _
                     OrElse Not Me.ToDate.HasValue OrElse Not CheckPayMonth(Me.PayMonth) _
                     OrElse Me.UserID = 0) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub
#End Region

    ''' <summary>
    ''' Materialises the filter view into a list before querying, then runs the detail query over
    ''' the report date range with the captured employee statuses and blank-sheet flag.
    ''' </summary>
    Private Function GetAttendanceSheetDetails() As List(Of ReportViews.AttendanceSheetDetailsView)
        Dim FilterView = GetFilterView.ToList
        Return AttendanceSheetDetailsQry(Me.FromDate, Me.ToDate, Me.EmployeeStatus, FilterView, Me.PrintBlanckSheet)
    End Function

    ''' <summary>
    ''' Groups the detail rows by cluster, property and level 1 unit code, name and order, then
    ''' keeps one row per group. For example, ten employee rows under the same level 1 unit collapse
    ''' into a single Level1AdminUnitView.
    ''' </summary>
    Private Function GetLevel1AdminUnitsDS(ByVal AttendanceSheetDetails As List(Of ReportViews.AttendanceSheetDetailsView)) As List(Of ReportViews.Level1AdminUnitView)
        Dim Level1AdminUnits As List(Of ReportViews.Level1AdminUnitView) = _
                   (From VS In AttendanceSheetDetails _
                   Group By _
                   VS.ClusterCode, _
                   VS.PropertyCode, _
                   VS.Level1UnitCode, _
                   VS.Level1UnitName, _
                   VS.Level1RecordOrder _
                   Into Group _
                   Select New ReportViews.Level1AdminUnitView With _
                   {.ClusterCode = ClusterCode, _
                    .PropertyCode = PropertyCode, _
                    .Level1UnitCode = Level1UnitCode, _
                    .Level1UnitName = Level1UnitName, _
                    .Level1RecordOrder = Level1RecordOrder} Distinct).ToList

        Return Level1AdminUnits
    End Function

    ''' <summary>
    ''' The grouping keys include the parent level 1 code, so a level 2 code that appears under two
    ''' different level 1 units yields two rows, one per parent.
    ''' </summary>
    Private Function GetLevel2AdminUnitsDS(ByVal AttendanceSheetDetails As List(Of ReportViews.AttendanceSheetDetailsView)) As List(Of ReportViews.Level2AdminUnitView)
        Dim Level2AdminUnits As List(Of ReportViews.Level2AdminUnitView) = _
                   (From VS In AttendanceSheetDetails _
                   Group By _
                   VS.ClusterCode, _
                   VS.PropertyCode, _
                   VS.Level1UnitCode, _
                   VS.Level2UnitCode, _
                   VS.Level2UnitName, _
                   VS.Level2RecordOrder _
                   Into Group _
                   Select New ReportViews.Level2AdminUnitView With _
                   {.ClusterCode = ClusterCode, _
                    .PropertyCode = PropertyCode, _
                    .Level1UnitCode = Level1UnitCode, _
                    .Level2UnitCode = Level2UnitCode, _
                    .Level2UnitName = Level2UnitName, _
                    .Level2RecordOrder = Level2RecordOrder} Distinct).ToList

        Return Level2AdminUnits
    End Function

    ''' <summary>
    ''' Keys carry both parent codes (level 1 and level 2), keeping each level 3 unit tied to its
    ''' exact position in the hierarchy.
    ''' </summary>
    Private Function GetLevel3AdminUnitsDS(ByVal AttendanceSheetDetails As List(Of ReportViews.AttendanceSheetDetailsView)) As List(Of ReportViews.Level3AdminUnitView)
        Dim Level3AdminUnits As List(Of ReportViews.Level3AdminUnitView) = _
                   (From VS In AttendanceSheetDetails _
                   Group By _
                   VS.ClusterCode, _
                   VS.PropertyCode, _
                   VS.Level1UnitCode, _
                   VS.Level2UnitCode, _
                   VS.Level3UnitCode, _
                   VS.Level3UnitName, _
                   VS.Level3RecordOrder _
                   Into Group _
                   Select New ReportViews.Level3AdminUnitView With _
                   {.ClusterCode = ClusterCode, _
                    .PropertyCode = PropertyCode, _
                    .Level1UnitCode = Level1UnitCode, _
                    .Level2UnitCode = Level2UnitCode, _
                    .Level3UnitCode = Level3UnitCode, _
                    .Level3UnitName = Level3UnitName, _
                    .Level3RecordOrder = Level3RecordOrder} Distinct).ToList

        Return Level3AdminUnits
    End Function

#Region "ReportPrpoerties"
    ''' <summary>
    ''' A nullable Boolean used as a lazy cache: Nothing means the option has not yet been read from
    ''' the filter criteria.
    ''' </summary>
    Private _ShowWorkingDetails As Boolean?

    Public ReadOnly Property GetShowWorkingDetails() As Boolean
        Get
            ' Read once and then reused, so later changes to the filter criteria do not affect
            ' this report instance.
            If Not _ShowWorkingDetails.HasValue Then
                _ShowWorkingDetails = Helper.GetShowWorkingDetails(Me.FilterCriteiraObj)
            End If

            Return _ShowWorkingDetails
        End Get
    End Property

    Private _PageBreak As Boolean?

    ''' <summary>
    ''' Same lazy caching as GetShowWorkingDetails; the value drives the datasets, the layout, the
    ''' processing method and the master-page variables.
    ''' </summary>
    Public ReadOnly Property PageBreak() As Boolean
        Get
            If Not _PageBreak.HasValue Then
                _PageBreak = Helper.IsOptionSelected(Me.FilterCriteiraObj, OptionsEnum.PageBreak)
            End If
            Return _PageBreak
        End Get
    End Property

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            ' Both branches return True only when page breaks are off, so the master page is
            ' loaded just for the non-page-break layouts.
            If GetShowWorkingDetails Then
                If Not Me.PageBreak Then
                    Return True
                Else
                    Return False
                End If
            Else
                If Not Me.PageBreak Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Picks one of four templates from the two flags. With working details and no page break it
    ''' loads the plain working-details layout, and with page breaks the working-details page-break
    ''' layout. Without working details it loads the plain details layout or the page-break details
    ''' layout.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        If GetShowWorkingDetails Then
            If Not Me.PageBreak Then
                Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.AttendanceSheetDetailsWithWoringDetailsReport)
            Else
                Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.AttendanceSheetDetailsWithWoringDetailsPageBreakReport)
            End If
        Else
            If Not Me.PageBreak Then

                Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.AttendanceSheetDetailsReport)

            Else
                Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.AttendanceSheetDetailsPageBreakReport)
            End If
        End If
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' An empty list is handed to either cross-tab. Without page breaks the
    ''' three-level-and-employee cross-tab is used; with page breaks, the page-break cross-tab
    ''' receives PageBreak (True on that branch) and the working-details flag.
    ''' </summary>
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Dim tmpList As New List(Of String())
        If Not PageBreak Then
            Return New ThreeLevelAndEmployeeCrossTab(tmpList, False)
        Else
            Return New AttendanceSheetDetailPageBreakCrossTab(tmpList, Me.PageBreak, Me.GetShowWorkingDetails)
        End If
    End Function

#End Region

#Region "OptionsRegistration"

    ''' <summary>
    ''' Prior, After and Between date selections are all enabled and accept dates outside the
    ''' period.
    ''' </summary>
    Public Overrides Sub RegisterDateOptions()
        Me.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.Prior, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        Me.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.After, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        Me.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.Between, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' Grouping options are combined as flags: the three admin-unit levels plus employee.
        Me.RegisterGroupOptions(Me.FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel _
                                Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel _
                                Or GroupByOptions.Employee)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Multi-selection lists for employees, employee types, admin units and occupations are
        ' enabled together as one flag set.
        Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.Employees Or
                                                       MultiSelectionArrays.EmployeeTypes _
                                                       Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
    End Sub

    Public Overrides Sub RegisterOptions()
        ' These four options are the ones later read back through IsOptionSelected and
        ' GetShowWorkingDetails in this class.
        Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.PrintBlankSheet)
        Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.PageBreak)
        Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HijriDates)
        Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.ShowWorkingDetails)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        Me.AddEmployeeStatusOption(FilterModeEnum.HR)

        ' Signature choices are offered as a checkbox list among the other options.
        Helper.AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(Me.FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(Me.FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(Me.FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortingOptions()
        ' Employees can be sorted by number or by name.
        Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

#End Region

#Region "ReportSubTiltes"

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            ' The main title uses this report's enum with a from-to date detail part, whichever
            ' working-details or page-break template is loaded.
            Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.AttendanceSheetDetailsReport, MainTitleDetailPartEnum.FromToDate)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return Me.GetSubTitle(SubTitle1Enum.EmployeeTypes)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle2 As String
        Get
            Return Me.GetSubTitle(SubTitle2Enum.DocumentStatus)
        End Get
    End Property

#End Region

#Region "ReportVariables"
    ''' <summary>
    ''' Base variables are always registered. The grouping, sorting, title and master-page variables
    ''' are added only for page-break layouts, which are the ones that skip LoadMasterPage.
    ''' </summary>
    Public Overrides Sub RegisterVariables()
        MyBase.RegisterVariables()

        If Me.PageBreak Then
            ' Maps the grouping choice to a level number: first level gives "1", second "2", third
            ' "4". Any other choice, such as Employee, is passed as the string form of its enum
            ' value.
            ReportVariables.Add("GroupBy", _
                       CStr(If(Me.FilterCriteiraObj.GroupingSelectionOption.Value = GroupByOptions.AdminUnitFirstLevel, 1, _
                       If(Me.FilterCriteiraObj.GroupingSelectionOption.Value = GroupByOptions.AdminUnitSecondLevel, 2, _
                       If(Me.FilterCriteiraObj.GroupingSelectionOption.Value = GroupByOptions.AdminUnitThirdLevel, 4, Me.FilterCriteiraObj.GroupingSelectionOption.Value)))))

            ReportVariables.Add("SortGroupBy", CInt(Helper.GetSortGroupByOption(Me.FilterCriteiraObj)))
            ReportVariables.Add("SortBy", CInt(Helper.GetSortByOption(Me.FilterCriteiraObj)))

            Dim ReportTitle As String = Me.ReportMainTitle
            Dim ReportSubTitle1 As String = Me.ReportSubTitle1
            Dim ReportSubTitle2 As String = Me.ReportSubTitle2

            ' A page-break report cannot be produced without a main title, so an empty title
            ' raises an exception instead of printing a blank header.
            If String.IsNullOrEmpty(ReportTitle) Then
                Throw New System.Exception("MissingReportTitle")
            Else
                ReportVariables.Add("MasterReportTitleVariable", ReportTitle)
            End If

            ' An empty first subtitle is filled from the second. For example, no employee-type
            ' subtitle and a document-status subtitle "X" give variable 1 = "X" and variable 2 =
            ' Nothing, so no gap is left.
            If String.IsNullOrEmpty(ReportSubTitle1) Then
                ReportSubTitle1 = ReportSubTitle2
                ReportSubTitle2 = Nothing
            End If
            ReportVariables.Add("MasterReportSubTitleVariable1", ReportSubTitle1)
            ReportVariables.Add("MasterReportSubTitleVariable2", ReportSubTitle2)

            ' Logo, company name and user name come from the common variables of the filter
            ' criteria: cluster, property, user and the alternate-name setting.
            Dim MasterPageViewObj As MasterPageVariablesView = _
              Helper.GetMasterPageVariables(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables.ClusterCode, _
                        Me.FilterCriteiraObj.CommonVeriables.PropertyCode, Me.FilterCriteiraObj.CommonVeriables.UserID, _
                        Me.FilterCriteiraObj.CommonVeriables.DisplayAlternateNames)
            ReportVariables.Add("ReportLogoVariable", MasterPageViewObj.ReportLogoVariable)
            ReportVariables.Add("CompanyNameVariable", MasterPageViewObj.CompanyNameVariable)
            ReportVariables.Add("UserNameVariable", MasterPageViewObj.UserNameVariable)
        End If
    End Sub

#End Region

    Public Overrides ReadOnly Property GetStyle As Raldano.Bayan.Reports.ReportStyle
        Get
            Return Raldano.Bayan.Reports.ReportStyle.Style2
        End Get
    End Property

    ''' <summary>
    ''' Signatures are always loaded, matching the signature options registered in
    ''' RegisterOtherOptions.
    ''' </summary>
    Public Overrides ReadOnly Property LoadSignatures As Boolean
        Get
            Return True
        End Get
    End Property
End Class
End Namespace
