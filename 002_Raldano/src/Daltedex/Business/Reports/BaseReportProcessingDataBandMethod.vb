' Drives a Stimulsoft report template built around one main data band. It expands the requested
' grouping, switches group bands and panels on or off, styles their text cells, and builds group
' conditions, sort order, page breaks and repeat-on-page settings. Two kinds of group band are
' handled side by side: UsedGroupBand is switched by its own Used flag, and GroupBand is switched
' when its GroupBy flags overlap GroupByOption. Every step walks UsedGroupBandList first and
' GroupBandList second. SetComponents or SetGroupHeadersAndFooters has to run before the other
' steps, because they look up MainDataBand and the panels that later methods read without checking
' for Nothing. When a name dictionary is given to the constructor, named panels are resolved and
' toggled between summarized and detailed layouts; without it, a single header panel is styled
' instead.
Imports Raldano.Daltedex.Reports
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Base.Drawing
Imports Raldano.Daltedex.Resources
Namespace Daltedex.Business.Reports
    Public Class BaseReportProcessingDataBandMethod
        Inherits ReportProcessingMethod

        ''' <summary>
        ''' Group bands switched only by their own Used flag. In every loop they come before
        ''' GroupBandList, which fixes the order of their style levels and sort fields.
        ''' </summary>
        Public UsedGroupBandList As List(Of UsedGroupBand)

        ''' <summary>
        ''' Group bands whose GroupBy flags are tested against the expanded GroupByOption; a band is
        ''' active when the And of the two is nonzero.
        ''' </summary>
        Public GroupBandList As List(Of GroupBand)

        ''' <summary>
        ''' Cells whose non-empty sort orders are appended after the group sort fields in
        ''' SetSorting.
        ''' </summary>
        Public DataCellList As List(Of BaseDataCell)

        ''' <summary>
        ''' Set by SetComponents, or by SetGroupHeadersAndFooters only when no name dictionary was
        ''' given to the constructor; styled as Header cells.
        ''' </summary>
        Public MainHeaderDataBandPanel As StiPanel

        Public MainDataPanel As StiPanel

        ''' <summary>
        ''' Filled by SetComponents and SetGroupHeadersAndFooters, each of which appends the two
        ''' total panels. Entries are Nothing when a template lacks a panel, and both loops over the
        ''' list skip those.
        ''' </summary>
        Public TotalPanelList As List(Of StiPanel)

        Public MainDataBand As StiDataBand

        ''' <summary>
        ''' Component names per control type, kept as given to the constructor. When Nothing, the
        ''' summarized/detailed switching is skipped entirely and the single header panel is used
        ''' instead.
        ''' </summary>
        Public ControlDependOnReportTypeSL As Dictionary(Of ReportControlType, List(Of String))

        ''' <summary>
        ''' Built from the name dictionary in SetGroupHeadersAndFooters, holding resolved components
        ''' in the same order as their names. It only has the keys the name dictionary has, and
        ''' EnableGroups checks each key before reading it.
        ''' </summary>
        Public ControlDependOnReportType As Dictionary(Of ReportControlType, List(Of Object))


        Public Overrides ReadOnly Property ReportType As BaseProcessingMethod.ReportTypeEnum
            Get
                Return BaseProcessingMethod.ReportTypeEnum.DataBand
            End Get
        End Property


        ''' <summary>
        ''' Expands one grouping choice into the set of flags it implies, so a deeper administrative
        ''' level also turns on every level above it, and a bank branch also turns on the bank. For
        ''' example, AdminUnitThirdLevel comes back as First Or Second Or Third. The Select matches
        ''' whole values only, so a value that is already a combination, or any unlisted option,
        ''' falls to Case Else and becomes Nothing, the enum's zero, which leaves every GroupBand
        ''' inactive.
        ''' </summary>
        Public Overrides Sub SetBehavior(ByRef GroupOption As GroupByOptions)
            Select Case GroupOption
                Case GroupByOptions.AdminUnitFirstLevel
                    GroupOption = GroupByOptions.AdminUnitFirstLevel
                Case GroupByOptions.AdminUnitSecondLevel
                    GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel

                Case GroupByOptions.AdminUnitThirdLevel
                    GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or _
                                    GroupByOptions.AdminUnitThirdLevel
                Case GroupByOptions.AdminUnitLastLevel
                    GroupOption = GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or _
                                    GroupByOptions.AdminUnitThirdLevel Or _
                                   GroupByOptions.AdminUnitLastLevel
                Case GroupByOptions.Occupation
                    GroupOption = GroupByOptions.Occupation
                Case GroupByOptions.Document
                    GroupOption = GroupByOptions.Document

                Case GroupByOptions.AccountNumber
                    GroupOption = GroupByOptions.AccountNumber

                Case GroupByOptions.Bank
                    GroupOption = GroupByOptions.Bank

                Case GroupByOptions.BankBranch
                    GroupOption = GroupByOptions.Bank Or GroupByOptions.BankBranch
                Case Else
                    GroupOption = Nothing


            End Select
        End Sub

        ''' <summary>
        ''' Prepares the group bands, then looks up the main data band and the header, data and
        ''' total panels by their template names. It does not build ControlDependOnReportType;
        ''' SetComponentStyles reads what this sets.
        ''' </summary>
        Overrides Sub SetComponents()
            For Each item As UsedGroupBand In UsedGroupBandList
                item.SetGroupHeadersAndFooter(Report)

            Next
            For Each item As GroupBand In GroupBandList
                item.SetGroupHeadersAndFooter(Report)
            Next

            MainDataBand = CType(Report.GetComponentByName("MainDataBand"), StiDataBand)
            MainHeaderDataBandPanel = CType(Report.GetComponentByName("MainHeaderDataBandPanel"), StiPanel)
            ' Appended, not replaced: each call adds both panels again.
            TotalPanelList.Add(CType(Report.GetComponentByName(("MainTotalDataBandPanel")), StiPanel))
            TotalPanelList.Add(CType(Report.GetComponentByName(("EmployeeTotalDataBandPanel")), StiPanel))
            MainDataPanel = CType(Report.GetComponentByName("MainDataPanelGroup"), StiPanel)


        End Sub

        ''' <summary>
        ''' Styles every header, group, data and total cell through CellSizeObject. Unlike
        ''' EnableGroups, it enables all group headers and footers regardless of Used or
        ''' GroupByOption. Text cells are also centred vertically, while check boxes get only the
        ''' style.
        ''' </summary>
        Public Overrides Sub SetComponentStyles()

            ' start any Header Styles
            If Not MainHeaderDataBandPanel Is Nothing Then
                CellSizeObject.ApplyStyle(CellSizeObject, MainHeaderDataBandPanel, CellSize.CellTypeEnum.Header)
                For Each TxtMainDataBand As StiText In (From C As StiComponent In MainHeaderDataBandPanel.GetComponentsList _
                                                    Where TypeOf (C) Is StiText Select C)

                    CellSizeObject.ApplyStyle(CellSizeObject, TxtMainDataBand, CellSize.CellTypeEnum.Header)


                    ' set Vertical Alignment.
                    TxtMainDataBand.VertAlignment = StiVertAlignment.Center

                Next


            End If

            ' end any Header 


            ' start the Group Band Header Fonts
            Dim CellCount As Integer = 0

            ' We begin by the group header bands


            For Each GroupBand As UsedGroupBand In UsedGroupBandList
                GroupBand.GroupHeader.Enabled = True
                GroupBand.GroupFooter.Enabled = True
                ' One counter runs across both lists, so levels continue from the UsedGroupBand
                ' entries. Two used bands and three group bands give header texts levels 1, 2,
                ' then 3, 4, 5.
                CellCount += 1
                ' The band itself is styled without a level; only its text cells receive
                ' CellCount.
                CellSizeObject.ApplyStyle(CellSizeObject, GroupBand.GroupHeader, CellSize.CellTypeEnum.Group)
                For Each groupHeaderComponent As StiText In (From C As StiComponent In _
                GroupBand.GroupHeader.GetComponentsList Where TypeOf (C) Is StiText Select C)
                    CellSizeObject.ApplyStyle(CellSizeObject, groupHeaderComponent, CellSize.CellTypeEnum.Group, CellCount)

                    ' set Vertical Alignment.
                    groupHeaderComponent.VertAlignment = StiVertAlignment.Center
                Next
            Next
            For Each GroupBand As GroupBand In GroupBandList
                GroupBand.GroupHeader.Enabled = True
                GroupBand.GroupFooter.Enabled = True
                CellCount += 1
                CellSizeObject.ApplyStyle(CellSizeObject, GroupBand.GroupHeader, CellSize.CellTypeEnum.Group)
                For Each groupHeaderComponent As StiText In (From C As StiComponent In _
                 GroupBand.GroupHeader.GetComponentsList Where TypeOf (C) Is StiText Select C)
                    CellSizeObject.ApplyStyle(CellSizeObject, groupHeaderComponent, CellSize.CellTypeEnum.Group, CellCount)

                    ' set Vertical Alignment.
                    groupHeaderComponent.VertAlignment = StiVertAlignment.Center
                Next


            Next


            ' Now the the Data Band cells

            CellCount = 0
            ' MainDataBand is read without a Nothing check, so SetComponents must have set it. The
            ' loop variable is Object so one pass covers both StiText and StiCheckBox;
            ' VertAlignment is then set late-bound, and only for text.
            For Each MainDataBandComponent As Object In (From C As StiComponent In MainDataBand.GetComponentsList _
                                               Where TypeOf (C) Is StiText Or TypeOf (C) Is StiCheckBox Select C)
                CellSizeObject.ApplyStyle(CellSizeObject, MainDataBandComponent)
                If TypeOf (MainDataBandComponent) Is StiText Then

                    MainDataBandComponent.VertAlignment = StiVertAlignment.Center

                End If
            Next

            If Not MainDataPanel Is Nothing Then

                For Each MainDataBandComponent As Object In (From C As StiComponent In MainDataPanel.GetComponentsList _
                                                                   Where TypeOf (C) Is StiText Or _
                                                                         TypeOf (C) Is StiCheckBox Select C)
                    CellSizeObject.ApplyStyle(CellSizeObject, MainDataBandComponent)


                    If TypeOf (MainDataBandComponent) Is StiText Then

                        MainDataBandComponent.VertAlignment = StiVertAlignment.Center

                    End If
                Next
            End If

            ' Nothing entries, from panels missing in the template, are skipped.
            For Each TotalPanel As StiPanel In TotalPanelList

                If Not TotalPanel Is Nothing Then
                    CellSizeObject.ApplyStyle(CellSizeObject, TotalPanel, CellSize.CellTypeEnum.Total)
                    For Each TotalDataBandComponents As StiText In (From C As StiComponent In TotalPanel.GetComponentsList _
                Where TypeOf (C) Is StiText Select C)
                        CellSizeObject.ApplyStyle(CellSizeObject, TotalDataBandComponents, CellSize.CellTypeEnum.Total)

                        ' set Vertical Alignment.
                        TotalDataBandComponents.VertAlignment = StiVertAlignment.Center
                    Next
                End If

            Next
        End Sub

        ''' <summary>
        ''' Expands GroupByOption first, so every later And test sees the implied parent levels,
        ''' then prepares the bands and looks up the main data band. With a name dictionary it
        ''' resolves each listed name to its report component for the six summarized/detailed
        ''' control types. Without one it looks up the single header panel instead, which is the one
        ''' EnableGroups styles in that case.
        ''' </summary>
        Public Overrides Sub SetGroupHeadersAndFooters()
            ' GroupByOption is overwritten with its expansion. Running this a second time passes a
            ' combined value, which SetBehavior maps to Nothing.
            SetBehavior(GroupByOption)
            For Each GroupBand As UsedGroupBand In UsedGroupBandList

                GroupBand.SetGroupHeadersAndFooter(Report)

            Next
            For Each GroupBand As GroupBand In GroupBandList

                GroupBand.SetGroupHeadersAndFooter(Report)

            Next

            MainDataBand = CType(Report.GetComponentByName("MainDataBand"), StiDataBand)



            If Not ControlDependOnReportTypeSL Is Nothing Then
                ' A fresh dictionary on each call, so components from an earlier call are dropped;
                ' control types absent from the name dictionary get no key.
                ControlDependOnReportType = New Dictionary(Of ReportControlType, List(Of Object))
                If (ControlDependOnReportTypeSL.ContainsKey(ReportControlType.SummarizedData)) Then

                    ControlDependOnReportType(ReportControlType.SummarizedData) = New List(Of Object)
                    For Each item As String In ControlDependOnReportTypeSL(ReportControlType.SummarizedData)
                        ' Components are added in the same order as their names are listed.
                        ControlDependOnReportType(ReportControlType.SummarizedData).Add(Report.GetComponentByName(item))

                    Next

                End If
                If (ControlDependOnReportTypeSL.ContainsKey(ReportControlType.DetailedData)) Then

                    ControlDependOnReportType(ReportControlType.DetailedData) = New List(Of Object)
                    For Each item As String In ControlDependOnReportTypeSL(ReportControlType.DetailedData)
                        ControlDependOnReportType(ReportControlType.DetailedData).Add(Report.GetComponentByName(item))

                    Next
                End If

                If (ControlDependOnReportTypeSL.ContainsKey(ReportControlType.SummarizedHeader)) Then

                    ControlDependOnReportType(ReportControlType.SummarizedHeader) = New List(Of Object)
                    For Each item As String In ControlDependOnReportTypeSL(ReportControlType.SummarizedHeader)
                        ControlDependOnReportType(ReportControlType.SummarizedHeader).Add(Report.GetComponentByName(item))

                    Next

                End If
                If (ControlDependOnReportTypeSL.ContainsKey(ReportControlType.DetailedHeader)) Then

                    ControlDependOnReportType(ReportControlType.DetailedHeader) = New List(Of Object)
                    For Each item As String In ControlDependOnReportTypeSL(ReportControlType.DetailedHeader)
                        ControlDependOnReportType(ReportControlType.DetailedHeader).Add(Report.GetComponentByName(item))

                    Next
                End If
                If (ControlDependOnReportTypeSL.ContainsKey(ReportControlType.SummarizedGroup)) Then

                    ControlDependOnReportType(ReportControlType.SummarizedGroup) = New List(Of Object)
                    For Each item As String In ControlDependOnReportTypeSL(ReportControlType.SummarizedGroup)
                        ControlDependOnReportType(ReportControlType.SummarizedGroup).Add(Report.GetComponentByName(item))

                    Next

                End If
                If (ControlDependOnReportTypeSL.ContainsKey(ReportControlType.DetailedGroup)) Then

                    ControlDependOnReportType(ReportControlType.DetailedGroup) = New List(Of Object)
                    For Each item As String In ControlDependOnReportTypeSL(ReportControlType.DetailedGroup)
                        ControlDependOnReportType(ReportControlType.DetailedGroup).Add(Report.GetComponentByName(item))

                    Next
                End If
            Else
                ' Only this path sets the header panel here. It matches the Else branch of
                ' EnableGroups, which runs when ControlDependOnReportType was never built.
                MainHeaderDataBandPanel = CType(Report.GetComponentByName("MainHeaderDataBandPanel"), StiPanel)
            End If
            ' These appends repeat those in SetComponents. Calling both methods puts each total
            ' panel in the list twice, and it is then styled twice.
            TotalPanelList.Add(CType(Report.GetComponentByName(("MainTotalDataBandPanel")), StiPanel))
            TotalPanelList.Add(CType(Report.GetComponentByName(("EmployeeTotalDataBandPanel")), StiPanel))
            MainDataPanel = CType(Report.GetComponentByName("MainDataPanelGroup"), StiPanel)

        End Sub


        ''' <summary>
        ''' Turns group headers and footers on or off for the chosen grouping, and switches
        ''' summarized versus detailed panels by SummarizedReport. It applies styles when LoadStyles
        ''' is set, and finally collapses the main data band when all its panels are off. Unlike
        ''' SetComponentStyles, CellCount here counts only enabled bands, so group levels stay
        ''' contiguous: if the first of three GroupBand entries is inactive, the other two are
        ''' styled as levels 1 and 2.
        ''' </summary>
        Public Overrides Sub EnableGroups()
            ' Each group is enabled in our design

            Dim CellCount As Integer = 0
            For Each GroupBand As UsedGroupBand In UsedGroupBandList

                ' Header and footer follow the band's own Used flag, independent of GroupByOption.
                GroupBand.GroupHeader.Enabled = GroupBand.Used
                GroupBand.GroupFooter.Enabled = GroupBand.Used

                If LoadStyles And GroupBand.Used Then
                    CellCount += 1
                    ApplyStyle(GroupBand.GroupHeader, CellSize.CellTypeEnum.Group)

                    For Each groupHeaderComponent As StiText In (From C As StiComponent In _
                                        GroupBand.GroupHeader.GetComponentsList Where TypeOf (C) Is StiText Select C)

                        ApplyStyle(groupHeaderComponent, CellSize.CellTypeEnum.Group, CellCount)

                        ' set Vertical Alignment.
                        groupHeaderComponent.VertAlignment = StiVertAlignment.Center
                    Next
                End If


            Next
            For Each GroupBand As GroupBand In GroupBandList

                ' Active when the And of GroupByOption and the band's GroupBy is nonzero. The
                ' expansion done by SetBehavior lets bands for parent levels pass when a deeper
                ' level was chosen.
                GroupBand.GroupHeader.Enabled = Not (GroupByOption And GroupBand.GroupBy) = 0
                GroupBand.GroupFooter.Enabled = Not (GroupByOption And GroupBand.GroupBy) = 0
                If LoadStyles And (Not ((GroupByOption And GroupBand.GroupBy) = 0)) Then
                    CellCount += 1
                    ApplyStyle(GroupBand.GroupHeader, CellSize.CellTypeEnum.Group)

                    For Each groupHeaderComponent As StiText In (From C As StiComponent In _
                                        GroupBand.GroupHeader.GetComponentsList Where TypeOf (C) Is StiText Select C)

                        ApplyStyle(groupHeaderComponent, CellSize.CellTypeEnum.Group, CellCount)

                        ' set Vertical Alignment.
                        groupHeaderComponent.VertAlignment = StiVertAlignment.Center
                    Next
                End If

            Next

            ' Only built when a name dictionary was given and SetGroupHeadersAndFooters has run.
            If Not ControlDependOnReportType Is Nothing Then
                ' Restarted so summarized or detailed group panels are numbered from 1. Both group
                ' kinds share the counter, but only one kind is enabled in a run, so the active
                ' kind's panels get 1, 2, 3 in list order.
                CellCount = 0
                If (ControlDependOnReportType.ContainsKey(ReportControlType.SummarizedHeader)) Then

                    ' The loop casts each stored Object to StiPanel, so every component listed
                    ' under these keys must be a panel.
                    For Each item As StiPanel In ControlDependOnReportType(ReportControlType.SummarizedHeader)
                        ' Summarized panels show only for a summarized report. The Detailed blocks
                        ' below use Not SummarizedReport, so exactly one of the two sets is
                        ' visible.
                        item.Enabled = SummarizedReport
                        If item.Enabled And LoadStyles Then
                            ApplyStyle(item, CellSize.CellTypeEnum.Header)
                            For Each cmp As Object In DirectCast(item, StiContainer).GetComponentsList
                                If TypeOf (cmp) Is StiText Then
                                    ApplyStyle(cmp, CellSize.CellTypeEnum.Header)

                                    ' set Vertical Alignment.
                                    cmp.VertAlignment = StiVertAlignment.Center
                                End If
                            Next
                        End If

                    Next

                End If
                If (ControlDependOnReportType.ContainsKey(ReportControlType.SummarizedGroup)) Then

                    For Each item As StiPanel In ControlDependOnReportType(ReportControlType.SummarizedGroup)
                        item.Enabled = SummarizedReport
                        If item.Enabled And LoadStyles Then
                            CellCount += 1
                            ApplyStyle(item, CellSize.CellTypeEnum.Group)
                            For Each cmp As Object In DirectCast(item, StiContainer).GetComponentsList
                                If TypeOf (cmp) Is StiText Then
                                    ApplyStyle(cmp, CellSize.CellTypeEnum.Group, CellCount)

                                    ' set Vertical Alignment.
                                    cmp.VertAlignment = StiVertAlignment.Center
                                End If
                            Next
                        End If

                    Next
                End If
                If (ControlDependOnReportType.ContainsKey(ReportControlType.SummarizedData)) Then

                    For Each item As StiPanel In ControlDependOnReportType(ReportControlType.SummarizedData)
                        item.Enabled = SummarizedReport
                        If item.Enabled And LoadStyles Then
                            ApplyStyle(item, CellSize.CellTypeEnum.Data)
                            For Each cmp As Object In DirectCast(item, StiContainer).GetComponentsList
                                If TypeOf (cmp) Is StiText Then
                                    ApplyStyle(cmp, CellSize.CellTypeEnum.Data)

                                    ' set Vertical Alignment.
                                    cmp.VertAlignment = StiVertAlignment.Center
                                End If
                            Next
                        End If

                    Next
                End If
                If (ControlDependOnReportType.ContainsKey(ReportControlType.DetailedHeader)) Then

                    For Each item As StiPanel In ControlDependOnReportType(ReportControlType.DetailedHeader)
                        item.Enabled = Not SummarizedReport
                        If item.Enabled And LoadStyles Then
                            ApplyStyle(item, CellSize.CellTypeEnum.Header)
                            For Each cmp As Object In DirectCast(item, StiContainer).GetComponentsList
                                If TypeOf (cmp) Is StiText Then
                                    ApplyStyle(cmp, CellSize.CellTypeEnum.Header)

                                    ' set Vertical Alignment.
                                    cmp.VertAlignment = StiVertAlignment.Center
                                End If
                            Next
                        End If

                    Next

                End If
                If (ControlDependOnReportType.ContainsKey(ReportControlType.DetailedGroup)) Then

                    For Each item As StiPanel In ControlDependOnReportType(ReportControlType.DetailedGroup)
                        item.Enabled = Not SummarizedReport
                        If item.Enabled And LoadStyles Then
                            CellCount += 1
                            ApplyStyle(item, CellSize.CellTypeEnum.Group)
                            For Each cmp As Object In DirectCast(item, StiContainer).GetComponentsList
                                If TypeOf (cmp) Is StiText Then
                                    ApplyStyle(cmp, CellSize.CellTypeEnum.Group, CellCount)

                                    ' set Vertical Alignment.
                                    cmp.VertAlignment = StiVertAlignment.Center
                                End If
                            Next
                        End If

                    Next
                End If
                If (ControlDependOnReportType.ContainsKey(ReportControlType.DetailedData)) Then

                    For Each item As StiPanel In ControlDependOnReportType(ReportControlType.DetailedData)
                        item.Enabled = Not SummarizedReport
                        If item.Enabled And LoadStyles Then
                            ApplyStyle(item, CellSize.CellTypeEnum.Data)

                            For Each cmp As Object In DirectCast(item, StiContainer).GetComponentsList
                                If TypeOf (cmp) Is StiText Then
                                    ApplyStyle(cmp, CellSize.CellTypeEnum.Data)
                                    ' set Vertical Alignment.
                                    cmp.VertAlignment = StiVertAlignment.Center
                                End If
                            Next
                        End If

                    Next
                End If
            Else
                ' Without the dictionary only the one header panel is styled. It is read without a
                ' Nothing check, so SetGroupHeadersAndFooters must have found it.
                If LoadStyles Then
                    ApplyStyle(MainHeaderDataBandPanel, CellSize.CellTypeEnum.Header)
                    For Each HeadertxtMainDataBand As StiText In (From C As StiComponent In MainHeaderDataBandPanel.GetComponentsList _
                                                                    Where TypeOf (C) Is StiText Select C)
                        ApplyStyle(HeadertxtMainDataBand, CellSize.CellTypeEnum.Header)
                        ' set Vertical Alignment.
                        HeadertxtMainDataBand.VertAlignment = StiVertAlignment.Center

                    Next
                End If
            End If

            ' Here we will hide the main data band if is empty
            Dim EmptyMainDataBand As Boolean = True

            ' Kept after the summarized/detailed switching, so any of those panels inside the main
            ' data band are read with their final Enabled state. The flag ends True when any
            ' panel found is enabled, or stays True when the band holds no panels.
            Dim PanelFound As Boolean = False
            ' Only StiPanel components are considered; text and check box cells do not affect the
            ' flag.
            For Each HideBandComponent As StiComponent In (From x As StiComponent In _
                                                MainDataBand.GetComponentsList _
                                    Where TypeOf (x) Is StiPanel Select x)

                ' The first panel resets the default True to False, so from then on the flag is
                ' the Or of the panels' Enabled values.
                If Not PanelFound Then EmptyMainDataBand = False
                PanelFound = True
                EmptyMainDataBand = EmptyMainDataBand Or HideBandComponent.Enabled

            Next
            If LoadStyles Then
                For Each DataBandComponent As Object In (From C As StiComponent In _
                                                 MainDataBand.GetComponentsList _
                                     Where TypeOf (C) Is StiText Or TypeOf (C) Is StiCheckBox Select C)

                    ' Data cells take the default style, with no cell type argument.
                    ApplyStyle(DataBandComponent)
                    If TypeOf (DataBandComponent) Is StiText Then
                        DataBandComponent.VertAlignment = StiVertAlignment.Center

                    End If

                Next

                For Each TotalPanel As StiPanel In TotalPanelList
                    If Not TotalPanel Is Nothing Then

                        ApplyStyle(TotalPanel, CellSize.CellTypeEnum.Total)
                        For Each TotalDataBandComponents As StiText In (From C As StiComponent In TotalPanel.GetComponentsList _
                                    Where TypeOf (C) Is StiText Select C)
                            ApplyStyle(TotalDataBandComponents, CellSize.CellTypeEnum.Total)
                            ' set Vertical Alignment.
                            TotalDataBandComponents.VertAlignment = StiVertAlignment.Center
                        Next
                    End If
                Next
            End If

            If LoadStyles Then
                If Not MainDataPanel Is Nothing Then
                    For Each TotalDataBandComponents As Object In (From C As StiComponent In MainDataPanel.GetComponentsList _
                             Where TypeOf (C) Is StiText Or TypeOf (C) Is StiCheckBox Select C)

                        ApplyStyle(TotalDataBandComponents)
                        ' set Vertical Alignment.
                        If TypeOf (TotalDataBandComponents) Is StiText Then
                            TotalDataBandComponents.VertAlignment = StiVertAlignment.Center

                        End If

                    Next
                End If
            End If
            ' The band collapses only when it holds at least one panel and none is enabled. Two
            ' disabled panels leave the flag False and Height becomes 0, while a band with no
            ' panels keeps its height.
            If Not EmptyMainDataBand Then
                MainDataBand.Height = 0
            End If
        End Sub

        ''' <summary>
        ''' Gives each active group header its grouping condition against the first data set, using
        ''' the same active rule as EnableGroups. Inactive headers have their condition cleared so
        ''' they carry none. DataSetNames must hold at least one entry whenever any band is active.
        ''' </summary>
        Public Overrides Sub SetGroupConditions()

            For Each groupBand As UsedGroupBand In UsedGroupBandList
                If groupBand.Used Then
                    AddConditionToGroupHeader(groupBand.GroupHeader, DataSetNames(0), groupBand.GetGroupCondition(GroupBySortingValue))
                Else
                    ClearGroupHeaderCondition(groupBand.GroupHeader)
                End If

            Next
            For Each GroupBand As GroupBand In GroupBandList
                If Not ((GroupByOption And GroupBand.GroupBy) = 0) Then
                    AddConditionToGroupHeader(GroupBand.GroupHeader, DataSetNames(0), GroupBand.GetGroupCondition(GroupBySortingValue))
                Else
                    ClearGroupHeaderCondition(GroupBand.GroupHeader)
                End If

            Next

        End Sub

        ''' <summary>
        ''' Rebuilds the sorting string from scratch. Active group bands come first, in list order
        ''' with UsedGroupBand entries ahead, then each data cell whose sort order for
        ''' ReportSortingValue is non-empty, so group keys take precedence over cell sorting. The
        ''' accumulated string is then applied to MainDataBand, which must already be set.
        ''' </summary>
        Public Overrides Sub SetSorting()
            ClearSortingString()
            For Each groupBand As UsedGroupBand In UsedGroupBandList
                If groupBand.Used Then
                    AddFieldToSortingString(groupBand.GetGroupSortOrder(GroupBySortingValue))
                End If

            Next
            For Each GroupBand As GroupBand In GroupBandList

                If Not ((GroupByOption And GroupBand.GroupBy) = 0) Then
                    AddFieldToSortingString(GroupBand.GetGroupSortOrder(GroupBySortingValue))
                End If

            Next


            For Each DataCell As BaseDataCell In DataCellList
                ' Cells with no sort order for the chosen sorting value are skipped rather than
                ' adding an empty field.
                If Not String.IsNullOrEmpty(DataCell.GetSortOrder(ReportSortingValue)) Then
                    AddFieldToSortingString(DataCell.GetSortOrder(ReportSortingValue))
                End If

            Next

            ApplySortingArray(MainDataBand)
        End Sub

        ''' <summary>
        ''' Only active group headers receive the NewPageBefore setting; inactive ones keep whatever
        ''' value they already had. Each header is cast to StiDynamicBand, so it must be one.
        ''' </summary>
        Public Overrides Sub SetBreakPages()
            For Each GroupBand As UsedGroupBand In UsedGroupBandList
                If GroupBand.Used Then
                    DirectCast(GroupBand.GroupHeader, StiDynamicBand).NewPageBefore = NewPageBefore
                End If
            Next
            For Each GroupBand As GroupBand In GroupBandList
                If Not ((GroupByOption And GroupBand.GroupBy) = 0) Then

                    DirectCast(GroupBand.GroupHeader, StiDynamicBand).NewPageBefore = NewPageBefore
                End If
            Next
        End Sub

        ''' <summary>
        ''' Copies PrintOnAllPages to active group headers only, using the same active rule as
        ''' EnableGroups; inactive headers are left unchanged.
        ''' </summary>
        Public Overrides Sub SetPrintOnAllPages()
            For Each groupBand As UsedGroupBand In UsedGroupBandList
                If groupBand.Used Then
                    groupBand.GroupHeader.PrintOnAllPages = PrintOnAllPages
                End If
            Next

            For Each GroupBand As GroupBand In GroupBandList
                If Not ((GroupByOption And GroupBand.GroupBy) = 0) Then
                    GroupBand.GroupHeader.PrintOnAllPages = PrintOnAllPages

                End If
            Next

        End Sub

        ''' <summary>
        ''' The name dictionary is kept as given and may be Nothing, which selects the
        ''' single-header-panel path in SetGroupHeadersAndFooters and EnableGroups; it is only read
        ''' here, never reassigned.
        ''' </summary>
        Public Sub New(ByRef ControlDependOnReportTypeParameter As Dictionary(Of ReportControlType, List(Of String)))
            ControlDependOnReportTypeSL = ControlDependOnReportTypeParameter

            ' All four lists start empty. This class only reads UsedGroupBandList, GroupBandList
            ' and DataCellList, while TotalPanelList is filled by SetComponents and
            ' SetGroupHeadersAndFooters.
            UsedGroupBandList = New List(Of UsedGroupBand)
            GroupBandList = New List(Of GroupBand)
            DataCellList = New List(Of BaseDataCell)
            TotalPanelList = New List(Of StiPanel)
        End Sub


    End Class
End Namespace
