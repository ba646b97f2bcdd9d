' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CrossTabReportProcessingMethod.vb (the sibling line's report base), in the Bayan types.
Imports System.Drawing
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Base.Drawing

Namespace Bayan.Business.Reports
    Public Class CrossTabReportProcessingMethod
        Inherits ReportProcessingMethod

#Region "Properties"

        Friend Property UsedGroupTabs As New List(Of UsedGroupTab)
        Friend Property GroupTabs As New List(Of GroupTab)
        Friend Property DetailTabs As New List(Of DetailTab)
        Friend Property GroupDetailTabs As New List(Of GroupDetailTab)
        Friend ShowTotalInDetail As Boolean = True
        Public CorssTabSummaryFieldValues As List(Of String())

        ''' <summary>
        ''' Rows are drawn at 90 only in detailed reports not grouped by employee. Summarized
        ''' reports and employee-grouped reports get 0.
        ''' </summary>
        Friend ReadOnly Property Angle As Integer
            Get
                If SummarizedReport Then Return 0
                If Me.GroupByOption = GroupByOptions.Employee Then Return 0
                Return 90
            End Get
        End Property

        Public Overrides ReadOnly Property ReportType As ReportTypeEnum
            Get
                Return ReportTypeEnum.CrossTab
            End Get
        End Property

        ''' <summary>
        ''' As the default property, it is also reached as Me(FieldType). It keeps a single-entry
        ''' cache: the name lookup runs only when the requested FieldType differs from the last one,
        ''' so the many consecutive touches of one row in the loops below cost one lookup. The cache
        ''' is keyed on FieldType alone and is not reset when the tab lists, SummarizedReport or
        ''' GroupByOption change.
        ''' </summary>
        Default Friend ReadOnly Property CrossTabRow(ByVal FieldType As FieldType) As Stimulsoft.Report.CrossTab.StiCrossRow
            Get
                If _CrossTabRowIndex <> FieldType Then
                    _CrossTabRowIndex = FieldType
                    _CrossTabRow = GetCrossTabComponent(FieldType, CrossTabComponentType.CrossTabRow)
                End If
                Return _CrossTabRow
            End Get
        End Property
        Private _CrossTabRow As Stimulsoft.Report.CrossTab.StiCrossRow
        ''' <summary>
        ''' Holds the FieldType, as an Integer, whose row is cached. It starts at 0.
        ''' </summary>
        Private _CrossTabRowIndex As Integer

        ''' <summary>
        ''' Uses the same single-entry caching as CrossTabRow, with its own fields, for the title
        ''' cell named CorssTabID_Row{n}_Title.
        ''' </summary>
        Public ReadOnly Property CrossTabTitleRow(ByVal FieldType As FieldType) As StiText
            Get
                If _CrossTabTitleRowIndex <> FieldType Then
                    _CrossTabTitleRowIndex = FieldType
                    _CrossTabTitleRow = GetCrossTabComponent(FieldType, CrossTabComponentType.CrossTabTitleRow)
                End If
                Return _CrossTabTitleRow
            End Get
        End Property
        Private _CrossTabTitleRow As StiText
        Private _CrossTabTitleRowIndex As Integer

        ''' <summary>
        ''' Uses the same single-entry caching for the row total named CorssTabID_RowTotal{n}.
        ''' </summary>
        Public ReadOnly Property CrossTabRowTotal(ByVal FieldType As FieldType) As Stimulsoft.Report.CrossTab.StiCrossRowTotal
            Get
                If _CrossTabRowTotalIndex <> FieldType Then
                    _CrossTabRowTotalIndex = FieldType
                    _CrossTabRowTotal = GetCrossTabComponent(FieldType, CrossTabComponentType.CrossTabRowTotal)
                End If
                Return _CrossTabRowTotal
            End Get
        End Property
        Private _CrossTabRowTotal As Stimulsoft.Report.CrossTab.StiCrossRowTotal
        Private _CrossTabRowTotalIndex As Integer

        ''' <summary>
        ''' Turns the FieldType into its row number through GetFieldTypeIndex, then looks up the
        ''' component by name. It throws when no active list holds the FieldType.
        ''' </summary>
        Friend Function GetCrossTabComponent(ByVal FieldType As FieldType, ByVal CrossTabComponentType As CrossTabComponentType) As Object
            Return Me.GetCrossTabComponent(CrossTabComponentType, GetFieldTypeIndex(FieldType))
        End Function

        ''' <summary>
        ''' Names are CorssTabID plus a numbered suffix. For example, CorssTabID "CrossTab1" and
        ''' index 3 give CrossTab1_Row3, CrossTab1_Row3_Title or CrossTab1_RowTotal3. Any other
        ''' component type keeps the "_Row" default, which has no placeholder, so the index is
        ''' dropped.
        ''' </summary>
        Private Function GetCrossTabComponent(ByVal CrossTabComponentType As CrossTabComponentType, ByVal ComponentIndex As Integer) As Object
            Dim strComponentName As String = CorssTabID & "_Row"
            Select Case CrossTabComponentType

                Case CrossTabComponentType.CrossTabRow
                    strComponentName = CorssTabID & "_Row{0}"

                Case CrossTabComponentType.CrossTabTitleRow
                    strComponentName = CorssTabID & "_Row{0}_Title"

                Case CrossTabComponentType.CrossTabRowTotal
                    strComponentName = CorssTabID & "_RowTotal{0}"

            End Select
            strComponentName = String.Format(strComponentName, ComponentIndex)
            Return [Report].GetComponentByName(strComponentName)
        End Function

        ''' <summary>
        ''' Row numbers are handed out from the highest down: detail tabs first, then group details,
        ''' then active group tabs, then used user groups, each as maxIndex minus its position
        ''' across the lists before it. Example, not summarized, with 2 detail tabs, 1 group detail,
        ''' 1 active of 2 group tabs and 1 used user group: maxIndex is 6, the details get 6 and 5,
        ''' the group detail 4, the group tab 3 and the user group 2, leaving row 1 for blanking.
        ''' </summary>
        Private Function GetFieldTypeIndex(ByVal FieldType As FieldType) As Integer
            Dim maxIndex = Me.GetMaxIndex
            Dim itemIndex As Integer = 0
            'the order of indexing will start from detail then groupdetail then group

            If Not Me.SummarizedReport Then
                ' FindIndex returns the first match, so a FieldType held by several lists resolves
                ' to the earliest list in this order.
                itemIndex = DetailTabs.FindIndex(Function(x) x.FieldType = FieldType)
                If Not itemIndex = -1 Then
                    Return maxIndex - itemIndex
                End If
            End If
            If Me.SummarizedReport Then
                ' In summarized reports detail tabs are skipped. Only group details matching
                ' GroupByOption count, and the position is taken inside that filtered list.
                itemIndex = GroupDetailTabs.FindAll(Function(x) (x.GroupBy And Me.GroupByOption) <> 0).FindIndex(Function(x) x.FieldType = FieldType)
                'If found 
                If Not itemIndex = -1 Then
                    Return maxIndex - itemIndex
                End If
            Else
                ' In non-summarized reports every group detail counts, offset by the whole detail
                ' list.
                itemIndex = GroupDetailTabs.FindIndex(Function(x) x.FieldType = FieldType)
                If Not itemIndex = -1 Then
                    'this indicates that it has group
                    itemIndex += DetailTabs.Count
                    Return maxIndex - itemIndex
                End If
            End If
            ' Group tabs are always filtered by GroupByOption. The offset counts the lists above
            ' them the same way the current mode fills them.
            itemIndex = GroupTabs.FindAll(Function(x) (x.GroupBy And Me.GroupByOption) <> 0).FindIndex(Function(x) x.FieldType = FieldType)
            'If found
            If Not itemIndex = -1 Then
                If Me.SummarizedReport Then
                    itemIndex += GroupDetailTabs.FindAll(Function(x) (x.GroupBy And Me.GroupByOption) <> 0).Count
                Else
                    ' GroupDetailTabs is counted unfiltered here, matching the non-summarized loop
                    ' that fills every group detail.
                    itemIndex += DetailTabs.Count + GroupDetailTabs.Count
                End If

                Return maxIndex - itemIndex
            Else 'if not found will search in usergroups
                ' Only used user groups count, offset by all active lists above them. Summarized
                ' example: with 1 active group detail, 1 active group tab, 1 used user group and
                ' maxIndex 6, the rows are 6, 5 and 4.
                itemIndex = UsedGroupTabs.FindAll(Function(x) x.Used = True).FindIndex(Function(x) x.FieldType = FieldType)
                'If found
                If Not itemIndex = -1 Then
                    If Me.SummarizedReport Then
                        itemIndex += GroupTabs.FindAll(Function(x) (x.GroupBy And Me.GroupByOption) <> 0).Count + GroupDetailTabs.FindAll(Function(x) (x.GroupBy And Me.GroupByOption) <> 0).Count
                    Else
                        itemIndex += DetailTabs.Count + GroupTabs.FindAll(Function(x) (x.GroupBy And Me.GroupByOption) <> 0).Count + GroupDetailTabs.Count
                    End If
                    Return maxIndex - itemIndex
                Else
                    ' A FieldType held by no active list raises a plain Exception. In a summarized
                    ' report this includes every detail tab.
                    Throw New Exception
                End If
            End If

        End Function

        ''' <summary>
        ''' Sums all four lists without filtering, which gives the highest row number handed out.
        ''' Rows from 1 up to the difference with GetActualMaxIndex are left for blanking.
        ''' </summary>
        Friend Function GetMaxIndex() As Integer
            Dim maxIndex As Integer = 0

            maxIndex = DetailTabs.Count +
                       GroupDetailTabs.Count +
                       GroupTabs.Count +
                       UsedGroupTabs.Count
            ' An empty layout raises a plain Exception instead of returning 0.
            If maxIndex = 0 Then
                Throw New Exception
            Else
                Return maxIndex
            End If

        End Function

        ''' <summary>
        ''' Counts only the rows that get filled: detail tabs (none when summarized), group
        ''' details, matching group tabs and used user groups. The gap to GetMaxIndex is the number
        ''' of rows blanked at the end of SetCorssTabComponents.
        ''' </summary>
        Friend Function GetActualMaxIndex() As Integer
            Dim maxIndex As Integer = 0
            If Not Me.SummarizedReport Then maxIndex += DetailTabs.Count
            If Me.SummarizedReport Then
                maxIndex += GroupDetailTabs.FindAll(Function(x) (x.GroupBy And Me.GroupByOption) <> 0).Count
            Else
                maxIndex += GroupDetailTabs.Count
            End If
            maxIndex += GroupTabs.FindAll(Function(x) (x.GroupBy And Me.GroupByOption) <> 0).Count
            maxIndex += UsedGroupTabs.FindAll(Function(x) x.Used = True).Count
            ' A layout with no filled row throws here too, before any blanking count is computed
            ' from it.
            If maxIndex = 0 Then
                Throw New Exception
            Else
                Return maxIndex
            End If

        End Function

#End Region

#Region "Methods"

        ''' <summary>
        ''' Keeps the caller's list object itself, because List is a reference type. Entries the
        ''' caller adds later are therefore seen by SetCorssTabComponents.
        ''' </summary>
        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()))
            CorssTabSummaryFieldValues = CorssTabSummaryFieldValuesParameter

        End Sub

        ''' <summary>
        ''' The order matters. SetComponents and SetBehavior run first, then the summaries and
        ''' column styling, then the rows in the same list order GetFieldTypeIndex numbers them, and
        ''' last the blanking of the leftover low-numbered rows.
        ''' </summary>
        Public Overrides Sub SetCorssTabComponents()
            SetComponents()
            SetBehavior(Me.GroupByOption)

            [Report].GetComponentByName(CorssTabID & "_LeftTitle").Enabled = False
            [Report].GetComponentByName(CorssTabID & "_RightTitle").Enabled = False
            ' These counters only drive the numbered name walks below. Each walk starts at suffix
            ' 1.
            Dim intColumnsCounter As Integer = 0
            Dim intColumnTotalCounter As Integer = 0
            Dim intSumHeaderCounter As Integer = 0
            Dim intGroupCounter As Integer = 0
            Dim CrossTabSummary As Stimulsoft.Report.CrossTab.StiCrossSummary
            ' Each entry needs a matching _Sum component, since the looked-up result is used
            ' without a Nothing check. CInt on entry 2 throws on non-numeric text.
            For SummReadCounter = 0 To CorssTabSummaryFieldValues.Count - 1
                CrossTabSummary = [Report].GetComponentByName(CorssTabID & "_Sum" & (SummReadCounter + 1).ToString)
                Dim strFormat As String
                Dim strFullFieldName As String
                ' Count entries (3) keep the template's summary, value and format, and only get
                ' the styling below.
                If Not CInt(CorssTabSummaryFieldValues(SummReadCounter)(2)) = CrossTabComponentValueFormatType.Count Then
                    CrossTabSummary.Summary = Me.CorssTabSummaryFieldValues(SummReadCounter)(1)
                    ' Example: with DataSetNames(0) "Data", the entry {"Hours","Sum","1","0.00"}
                    ' gives the value {Data.Hours}, shown with custom format 0.00.
                    strFullFieldName = Me.DataSetNames(0) & "." & Me.CorssTabSummaryFieldValues(SummReadCounter)(0)
                    If CInt(CorssTabSummaryFieldValues(SummReadCounter)(2)) = CrossTabComponentValueFormatType.Expression Then
                        strFormat = Me.CorssTabSummaryFieldValues(SummReadCounter)(3)
                        CrossTabSummary.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService(strFormat)

                        CrossTabSummary.Value.Value = "{" & strFullFieldName & "}"
                    Else
                        ' Any format type other than 1 and 3 lands here, and entry 3 is read as a
                        ' field name. For example, {"Amount","Sum","2","Fmt"} gives
                        ' {Format(Data.Fmt,Data.Amount)} with the general format, so each cell is
                        ' formatted by its record's own format field.
                        strFormat = Me.DataSetNames(0) & "." & Me.CorssTabSummaryFieldValues(SummReadCounter)(3)
                        CrossTabSummary.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiGeneralFormatService
                        CrossTabSummary.Value.Value = "{" & "Format(" & strFormat & "," & strFullFieldName & ")}"
                    End If
                End If
                ' Styling and centring apply to every summary, Count entries included.
                ApplyStyle(CrossTabSummary, CellSize.CellTypeEnum.Data, 0)
                CrossTabSummary.VertAlignment = StiVertAlignment.Center
            Next
            ' Column headers, column totals and summary headers are walked by number from 1 until
            ' the first missing name, so a gap in the numbering stops a walk early. Column total
            ' visibility is set only when LoadStyles is on.
            If [LoadStyles] Then
                Dim ColumnHeader As Stimulsoft.Report.CrossTab.StiCrossColumn = [Report].GetComponents()(CorssTabID & "_Column" & (intColumnsCounter + 1).ToString)
                While Not ColumnHeader Is Nothing

                    ApplyStyle(ColumnHeader, CellSize.CellTypeEnum.Header, 0)
                    ColumnHeader.VertAlignment = StiVertAlignment.Center
                    intColumnsCounter += 1
                    ColumnHeader = [Report].GetComponents()(CorssTabID & "_Column" & (intColumnsCounter + 1).ToString)
                End While

                Dim ColumnTotal As Stimulsoft.Report.CrossTab.StiCrossColumnTotal = [Report].GetComponents()(CorssTabID & "_ColTotal" & (intColumnTotalCounter + 1).ToString)
                While Not ColumnTotal Is Nothing
                    ApplyStyle(ColumnTotal, CellSize.CellTypeEnum.Total, 0)
                    ColumnTotal.VertAlignment = StiVertAlignment.Center

                    ' A column total stays on when totals are shown in detail or the report is
                    ' summarized. Otherwise it is switched off.
                    If ShowTotalInDetail And Not ColumnTotal Is Nothing Then
                        ColumnTotal.Enabled = True
                    ElseIf Me.SummarizedReport And Not ColumnTotal Is Nothing Then
                        ColumnTotal.Enabled = True
                    Else
                        ColumnTotal.Enabled = False
                    End If
                    intColumnTotalCounter += 1
                    ColumnTotal = [Report].GetComponents()(CorssTabID & "_ColTotal" & (intColumnTotalCounter + 1).ToString)
                End While

                Dim SumHeader As Stimulsoft.Report.CrossTab.StiCrossSummaryHeader = [Report].GetComponents()(CorssTabID & "_SumHeader" & (intSumHeaderCounter + 1).ToString)
                While Not SumHeader Is Nothing
                    ApplyStyle(SumHeader, CellSize.CellTypeEnum.Header, 0)
                    SumHeader.VertAlignment = StiVertAlignment.Center
                    intSumHeaderCounter += 1
                    SumHeader = [Report].GetComponents()(CorssTabID & "_SumHeader" & (intSumHeaderCounter + 1).ToString)
                End While
            End If

            ' intGroupCounter keeps counting across the used user groups and then the group tabs,
            ' giving each row a rising style level. For example, one user group and two active
            ' group tabs get levels 1, 2 and 3.
            For Each OtheField In UsedGroupTabs.FindAll(Function(x) x.Used = True)
                intGroupCounter += 1

                ' User groups read their value through the field chosen by GroupBySortingValue and
                ' show the display field. Both are prefixed with the first data set name.
                AddConditionValueToCrossTabRow(CrossTabRow(OtheField.FieldType), DataSetNames(0), OtheField.GetFieldNameSortOrder(Me.GroupBySortingValue))
                AddConditionDispalyValueToCrossTabRow(CrossTabRow(OtheField.FieldType), DataSetNames(0), OtheField.GetDispalyValueField)

                CrossTabRow(OtheField.FieldType).ShowTotal = True
                CrossTabRow(OtheField.FieldType).VertAlignment = StiVertAlignment.Center
                ' With no explicit angle, the row's angle is corrected against its title, and a
                ' row left at 90 is centred. With an explicit angle, only the alignment is centred
                ' here.
                If OtheField.Angle Is Nothing Then
                    AngleCorrection(CrossTabRow(OtheField.FieldType), CrossTabTitleRow(OtheField.FieldType))
                    If CrossTabRow(OtheField.FieldType).Angle = 90 Then
                        CrossTabRow(OtheField.FieldType).HorAlignment = StiTextHorAlignment.Center
                    Else
                        CrossTabRow(OtheField.FieldType).HorAlignment = OtheField.GetHorAlignment
                    End If
                Else
                    CrossTabRow(OtheField.FieldType).HorAlignment = StiTextHorAlignment.Center
                End If


                CrossTabTitleRow(OtheField.FieldType).Text.Value = OtheField.TabTitle
                CrossTabTitleRow(OtheField.FieldType).VertAlignment = StiVertAlignment.Center

                ' A row total is filled only when the tab asks for one and totals are shown in
                ' detail or the report is summarized. Otherwise the row's total is disabled.
                If OtheField.ShowTotal And (ShowTotalInDetail Or Me.SummarizedReport) Then
                    CrossTabRowTotal(OtheField.FieldType).Text.Value = OtheField.TotalTabTitle
                    CrossTabRowTotal(OtheField.FieldType).HorAlignment = StiTextHorAlignment.Right
                    CrossTabRowTotal(OtheField.FieldType).VertAlignment = StiVertAlignment.Center
                Else
                    DisableTotalCrossTabRow(Me.CrossTabRow(OtheField.FieldType))
                End If

                If [LoadStyles] Then
                    ApplyStyle(CrossTabTitleRow(OtheField.FieldType), CellSize.CellTypeEnum.Header, 0)
                    ApplyStyle(CrossTabRow(OtheField.FieldType), CellSize.CellTypeEnum.Group, intGroupCounter)
                    If ShowTotalInDetail Or Me.SummarizedReport Then ApplyStyle(CrossTabRowTotal(OtheField.FieldType), CellSize.CellTypeEnum.Total, 0)
                End If
            Next

            ' Gets the same setup as the user groups, for group tabs active under GroupByOption.
            For Each OtheField In GroupTabs.FindAll(Function(x) (x.GroupBy And Me.GroupByOption) <> 0)
                intGroupCounter += 1
                AddConditionValueToCrossTabRow(CrossTabRow(OtheField.FieldType), DataSetNames(0), OtheField.GetFieldNameSortOrder(Me.GroupBySortingValue))
                AddConditionDispalyValueToCrossTabRow(CrossTabRow(OtheField.FieldType), DataSetNames(0), OtheField.GetDispalyValueField)
                CrossTabRow(OtheField.FieldType).ShowTotal = True
                CrossTabRow(OtheField.FieldType).VertAlignment = StiVertAlignment.Center
                If OtheField.Angle Is Nothing Then
                    AngleCorrection(CrossTabRow(OtheField.FieldType), CrossTabTitleRow(OtheField.FieldType))
                    If CrossTabRow(OtheField.FieldType).Angle = 90 Then
                        CrossTabRow(OtheField.FieldType).HorAlignment = StiTextHorAlignment.Center
                    Else
                        CrossTabRow(OtheField.FieldType).HorAlignment = OtheField.GetHorAlignment
                    End If
                Else
                    CrossTabRow(OtheField.FieldType).HorAlignment = StiTextHorAlignment.Center
                End If


                CrossTabTitleRow(OtheField.FieldType).Text.Value = OtheField.TabTitle
                CrossTabTitleRow(OtheField.FieldType).VertAlignment = StiVertAlignment.Center

                If OtheField.ShowTotal And (ShowTotalInDetail Or Me.SummarizedReport) Then
                    CrossTabRowTotal(OtheField.FieldType).Text.Value = OtheField.TotalTabTitle
                    CrossTabRowTotal(OtheField.FieldType).HorAlignment = StiTextHorAlignment.Right
                    CrossTabRowTotal(OtheField.FieldType).VertAlignment = StiVertAlignment.Center
                Else
                    DisableTotalCrossTabRow(Me.CrossTabRow(OtheField.FieldType))
                End If

                If [LoadStyles] Then
                    ApplyStyle(CrossTabTitleRow(OtheField.FieldType), CellSize.CellTypeEnum.Header, 0)
                    ApplyStyle(CrossTabRow(OtheField.FieldType), CellSize.CellTypeEnum.Group, intGroupCounter)
                    If ShowTotalInDetail Or Me.SummarizedReport Then ApplyStyle(CrossTabRowTotal(OtheField.FieldType), CellSize.CellTypeEnum.Total, 0)
                End If
            Next

            ' In summarized reports each active group detail becomes one fixed row instead of a
            ' grouping.
            If Me.SummarizedReport Then
                For Each DetailTabsType In GroupDetailTabs.FindAll(Function(x) (x.GroupBy And Me.GroupByOption) <> 0)


                    ' The expression {""} yields the same empty string for every record, so the
                    ' row collapses into one cell labelled with TotalTabTitle and carries no
                    ' total.
                    CrossTabRow(DetailTabsType.FieldType).Value.Value = "{""""}"
                    CrossTabRow(DetailTabsType.FieldType).DisplayValue.Value = DetailTabsType.TotalTabTitle
                    CrossTabRow(DetailTabsType.FieldType).ShowTotal = False

                    CrossTabRow(DetailTabsType.FieldType).Angle = 0
                    CrossTabRow(DetailTabsType.FieldType).HorAlignment = DetailTabsType.GetHorAlignment
                    CrossTabRow(DetailTabsType.FieldType).VertAlignment = StiVertAlignment.Center

                    CrossTabTitleRow(DetailTabsType.FieldType).Angle = 0

                    CrossTabTitleRow(DetailTabsType.FieldType).Text.Value = DetailTabsType.TabSummaryTitle
                    CrossTabTitleRow(DetailTabsType.FieldType).VertAlignment = StiVertAlignment.Center

                    If [LoadStyles] Then
                        ApplyStyle(CrossTabRow(DetailTabsType.FieldType), CellSize.CellTypeEnum.Data, 0)
                        ApplyStyle(CrossTabTitleRow(DetailTabsType.FieldType), CellSize.CellTypeEnum.Header, 0)
                        ' The total is checked for Nothing before styling, unlike the
                        ' non-summarized group detail totals below.
                        If Not CrossTabRowTotal(DetailTabsType.FieldType) Is Nothing Then
                            ApplyStyle(CrossTabRowTotal(DetailTabsType.FieldType), CellSize.CellTypeEnum.Total, 0)
                            CrossTabRowTotal(DetailTabsType.FieldType).VertAlignment = StiVertAlignment.Center
                        End If
                    End If
                Next
            Else
                ' Non-summarized group details group by the field chosen by ReportSortingValue and
                ' use TabDetailTitle. Their totals follow ShowTotalInDetail alone, regardless of
                ' the tab's own ShowTotal.
                For Each DetailTabsType In GroupDetailTabs

                    AddConditionValueToCrossTabRow(CrossTabRow(DetailTabsType.FieldType), DataSetNames(0), DetailTabsType.GetFieldNameSortOrder(Me.ReportSortingValue))
                    AddConditionDispalyValueToCrossTabRow(CrossTabRow(DetailTabsType.FieldType), DataSetNames(0), DetailTabsType.GetDispalyValueField)

                    CrossTabRow(DetailTabsType.FieldType).Angle = 0
                    CrossTabRow(DetailTabsType.FieldType).HorAlignment = DetailTabsType.GetHorAlignment
                    CrossTabRow(DetailTabsType.FieldType).VertAlignment = StiVertAlignment.Center

                    CrossTabTitleRow(DetailTabsType.FieldType).Angle = 0

                    CrossTabTitleRow(DetailTabsType.FieldType).Text.Value = DetailTabsType.TabDetailTitle
                    CrossTabTitleRow(DetailTabsType.FieldType).VertAlignment = StiVertAlignment.Center

                    If Me.ShowTotalInDetail Then
                        CrossTabRowTotal(DetailTabsType.FieldType).Text.Value = DetailTabsType.TotalTabTitle
                        CrossTabRowTotal(DetailTabsType.FieldType).HorAlignment = StiTextHorAlignment.Right
                        CrossTabRowTotal(DetailTabsType.FieldType).VertAlignment = StiVertAlignment.Center
                    Else
                        DisableTotalCrossTabRow(Me.CrossTabRow(DetailTabsType.FieldType))
                    End If

                    If [LoadStyles] Then
                        ApplyStyle(CrossTabRow(DetailTabsType.FieldType), CellSize.CellTypeEnum.Data, 0)
                        ApplyStyle(CrossTabTitleRow(DetailTabsType.FieldType), CellSize.CellTypeEnum.Header, 0)
                        If Me.ShowTotalInDetail Then
                            ApplyStyle(CrossTabRowTotal(DetailTabsType.FieldType), CellSize.CellTypeEnum.Total, 0)
                        End If
                    End If
                Next

                ' Detail rows use the display-value overload that also receives the tab. They
                ' never show a total.
                For Each DetailTabsType In DetailTabs

                    AddConditionValueToCrossTabRow(CrossTabRow(DetailTabsType.FieldType), DataSetNames(0), DetailTabsType.GetFieldNameSortOrder(Me.ReportSortingValue))
                    AddConditionDispalyValueToCrossTabRow(CrossTabRow(DetailTabsType.FieldType), DetailTabsType, DataSetNames(0), DetailTabsType.GetDispalyValueField)

                    CrossTabRow(DetailTabsType.FieldType).Angle = 0
                    CrossTabRow(DetailTabsType.FieldType).HorAlignment = DetailTabsType.GetHorAlignment
                    CrossTabRow(DetailTabsType.FieldType).VertAlignment = StiVertAlignment.Center

                    CrossTabTitleRow(DetailTabsType.FieldType).Angle = 0

                    CrossTabTitleRow(DetailTabsType.FieldType).Text.Value = DetailTabsType.TabTitle
                    CrossTabTitleRow(DetailTabsType.FieldType).VertAlignment = StiVertAlignment.Center

                    ' Detail totals are always disabled, whatever ShowTotalInDetail says.
                    DisableTotalCrossTabRow(Me.CrossTabRow(DetailTabsType.FieldType))

                    If [LoadStyles] Then
                        ApplyStyle(CrossTabRow(DetailTabsType.FieldType), CellSize.CellTypeEnum.Data, 0)
                        ApplyStyle(CrossTabTitleRow(DetailTabsType.FieldType), CellSize.CellTypeEnum.Header, 0)
                        If Not CrossTabRowTotal(DetailTabsType.FieldType) Is Nothing Then
                            ApplyStyle(CrossTabRowTotal(DetailTabsType.FieldType), CellSize.CellTypeEnum.Total, 0)
                            CrossTabRowTotal(DetailTabsType.FieldType).VertAlignment = StiVertAlignment.Center
                        End If
                    End If

                Next
            End If

            ' Rows 1 to TurnCounter are the ones GetFieldTypeIndex never hands out, since it
            ' counts down from GetMaxIndex. In the example above (max 6, actual 5), only row 1 is
            ' blanked.
            Dim TurnCounter As Integer = GetMaxIndex() - GetActualMaxIndex()
            ' These are declared without a type, so the member accesses below bind at run time on
            ' whatever component the lookup returns.
            Dim UnusedRow, UnusedTitleRow
            For y = 1 To TurnCounter
                UnusedRow = GetCrossTabComponent(CrossTabComponentType.CrossTabRow, y)
                UnusedTitleRow = GetCrossTabComponent(CrossTabComponentType.CrossTabTitleRow, y)
                ' A blanked row gets the constant empty value and display, so it forms one empty
                ' group with no total.
                UnusedRow.Value.Value = "{""""}"
                UnusedRow.DisplayValue.Value = "{""""}"
                UnusedRow.ShowTotal = False
                ' StiBorderSides.None draws no side, so the colour and width given here do not
                ' show. The empty brush leaves no fill.
                UnusedRow.Border = New StiBorder(StiBorderSides.None, Color.FromArgb(255, 155, 155, 155), 1, StiPenStyle.Solid, False, 4, New StiSolidBrush(Color.Black))
                UnusedRow.Brush = New StiEmptyBrush
                ' The title is cleared and disabled, so it takes no space.
                UnusedTitleRow.Text.Value = ""
                UnusedTitleRow.Enabled = False
            Next
        End Sub


        ''' <summary>
        ''' Maps the two sorting options to sort directions and applies them to the same rows
        ''' SetCorssTabComponents fills, through the same FieldType mapping. A GroupBySortingValue
        ''' outside the three listed cases leaves SortInCrossTab at its default value.
        ''' </summary>
        Public Overrides Sub SetSorting()
            Dim SortInCrossTab As Stimulsoft.Report.CrossTab.Core.StiSortType
            Select Case Me.GroupBySortingValue
                Case GroupBySortingOptions.CodeAscending, GroupBySortingOptions.NameAscending
                    SortInCrossTab = Stimulsoft.Report.CrossTab.Core.StiSortType.Ascending
                Case GroupBySortingOptions.CodeDescending
                    SortInCrossTab = Stimulsoft.Report.CrossTab.Core.StiSortType.Descending
            End Select

            Dim SortInCrossTabRep As Stimulsoft.Report.CrossTab.Core.StiSortType
            ' ReportSortingValue 3 gives ascending and 4 gives descending. Any other value keeps
            ' the default.
            Select Case Me.ReportSortingValue
                Case 3
                    SortInCrossTabRep = Stimulsoft.Report.CrossTab.Core.StiSortType.Ascending
                Case 4
                    SortInCrossTabRep = Stimulsoft.Report.CrossTab.Core.StiSortType.Descending
            End Select


            ' User groups and active group tabs all take the group sort direction.
            For Each OtheField In UsedGroupTabs.FindAll(Function(x) x.Used = True)
                Me.CrossTabRow(OtheField.FieldType).SortType = SortInCrossTab
            Next
            For Each OtheField In GroupTabs.FindAll(Function(x) (x.GroupBy And Me.GroupByOption) <> 0)
                Me.CrossTabRow(OtheField.FieldType).SortType = SortInCrossTab
            Next
            ' In summarized reports the active group details follow the report sort.
            If Me.SummarizedReport Then
                For Each DetailTabsType In GroupDetailTabs.FindAll(Function(x) (x.GroupBy And Me.GroupByOption) <> 0)
                    Me.CrossTabRow(DetailTabsType.FieldType).SortType = SortInCrossTabRep
                Next
            Else
                For Each DetailTabsType In GroupDetailTabs
                    ' The text forms are compared, so only a group detail whose FieldType renders
                    ' to the same text as ReportSortingValue gets the report sort. Every other
                    ' group detail is ascending.
                    If Not DetailTabsType.FieldType.ToString = ReportSortingValue.ToString Then
                        Me.CrossTabRow(DetailTabsType.FieldType).SortType = Stimulsoft.Report.CrossTab.Core.StiSortType.Ascending
                    Else
                        Me.CrossTabRow(DetailTabsType.FieldType).SortType = SortInCrossTabRep
                    End If
                Next
                ' Detail rows always take the report sort direction.
                For Each DetailTabsType In DetailTabs
                    Me.CrossTabRow(DetailTabsType.FieldType).SortType = SortInCrossTabRep
                Next
            End If
        End Sub


        ''' <summary>
        ''' Styles every numbered component of each family, from 1 until the first missing name,
        ''' without using the tab lists or LoadStyles. All row cells get the Data style at level 0,
        ''' so group rows get no rising level here, and column total visibility is left unchanged.
        ''' </summary>
        Public Overrides Sub SetComponentStyles()
            [Report].GetComponentByName(CorssTabID & "_LeftTitle").Enabled = False
            [Report].GetComponentByName(CorssTabID & "_RightTitle").Enabled = False
            Dim intColumnsCounter As Integer = 0
            Dim intColumnTotalCounter As Integer = 0
            Dim intSumHeaderCounter As Integer = 0
            Dim intTitleRow As Integer = 0
            Dim intDetailRow As Integer = 0
            Dim intRowTotal As Integer = 0
            ' Inside this method, the local CrossTabTitleRow hides the property of the same name.
            Dim ColumnHeader As Stimulsoft.Report.CrossTab.StiCrossColumn, ColumnTotal As Stimulsoft.Report.CrossTab.StiCrossColumnTotal, SumHeader As Stimulsoft.Report.CrossTab.StiCrossSummaryHeader, CrossTabSummary As Stimulsoft.Report.CrossTab.StiCrossSummary, CrossTabTitleRow As Stimulsoft.Report.CrossTab.StiCrossTitle, CrossTabDetailRow As Stimulsoft.Report.CrossTab.StiCrossRow, CrossTabTotalRoll As Stimulsoft.Report.CrossTab.StiCrossRowTotal
            Dim SummReadCounter As Integer = 0
            ' Summaries are walked until a name is missing, not by CorssTabSummaryFieldValues.
            ' Template summaries beyond the entry count are styled as well.
            CrossTabSummary = [Report].GetComponents()(CorssTabID & "_Sum" & (SummReadCounter + 1).ToString)
            While Not CrossTabSummary Is Nothing

                ApplyStyle(CrossTabSummary, CellSize.CellTypeEnum.Data, 0)
                CrossTabSummary.VertAlignment = StiVertAlignment.Center
                SummReadCounter += 1
                CrossTabSummary = [Report].GetComponents()(CorssTabID & "_Sum" & (SummReadCounter + 1).ToString)
            End While
            ColumnHeader = [Report].GetComponents()(CorssTabID & "_Column" & (intColumnsCounter + 1).ToString)
            While Not ColumnHeader Is Nothing

                ApplyStyle(ColumnHeader, CellSize.CellTypeEnum.Header, 0)
                ColumnHeader.VertAlignment = StiVertAlignment.Center
                intColumnsCounter += 1
                ColumnHeader = [Report].GetComponents()(CorssTabID & "_Column" & (intColumnsCounter + 1).ToString)
            End While

            ColumnTotal = [Report].GetComponents()(CorssTabID & "_ColTotal" & (intColumnTotalCounter + 1).ToString)
            While Not ColumnTotal Is Nothing
                ApplyStyle(ColumnTotal, CellSize.CellTypeEnum.Total, 0)
                ColumnTotal.VertAlignment = StiVertAlignment.Center
                intColumnTotalCounter += 1
                ColumnTotal = [Report].GetComponents()(CorssTabID & "_ColTotal" & (intColumnTotalCounter + 1).ToString)
            End While

            SumHeader = [Report].GetComponents()(CorssTabID & "_SumHeader" & (intSumHeaderCounter + 1).ToString)
            While Not SumHeader Is Nothing
                ApplyStyle(SumHeader, CellSize.CellTypeEnum.Header, 0)
                SumHeader.VertAlignment = StiVertAlignment.Center
                intSumHeaderCounter += 1
                SumHeader = [Report].GetComponents()(CorssTabID & "_SumHeader" & (intSumHeaderCounter + 1).ToString)
            End While

            ' The title, row and row-total families use the same name patterns as
            ' GetCrossTabComponent. For example, with CorssTabID "CrossTab1" the walk tries
            ' CrossTab1_Row1_Title, CrossTab1_Row2_Title and so on.
            CrossTabTitleRow = [Report].GetComponents()(CorssTabID & String.Format("_Row{0}_Title", intTitleRow + 1))
            While Not CrossTabTitleRow Is Nothing
                ApplyStyle(CrossTabTitleRow, CellSize.CellTypeEnum.Header, 0)
                CrossTabTitleRow.VertAlignment = StiVertAlignment.Center
                intTitleRow += 1
                CrossTabTitleRow = [Report].GetComponents()(CorssTabID & String.Format("_Row{0}_Title", intTitleRow + 1))
            End While

            ' Blanked rows are styled too, since this walk does not know which rows were left
            ' unused.
            CrossTabDetailRow = [Report].GetComponents()(CorssTabID & String.Format("_Row{0}", intDetailRow + 1))
            While Not CrossTabDetailRow Is Nothing
                ApplyStyle(CrossTabDetailRow, CellSize.CellTypeEnum.Data, 0)
                CrossTabDetailRow.VertAlignment = StiVertAlignment.Center
                intDetailRow += 1
                CrossTabDetailRow = [Report].GetComponents()(CorssTabID & String.Format("_Row{0}", intDetailRow + 1))
            End While

            ' Row totals are styled whether or not they were disabled earlier.
            CrossTabTotalRoll = [Report].GetComponents()(CorssTabID & String.Format("_RowTotal{0}", intRowTotal + 1))
            While Not CrossTabTotalRoll Is Nothing
                ApplyStyle(CrossTabTotalRoll, CellSize.CellTypeEnum.Total, 0)
                CrossTabTotalRoll.VertAlignment = StiVertAlignment.Center
                intRowTotal += 1
                CrossTabTotalRoll = [Report].GetComponents()(CorssTabID & String.Format("_RowTotal{0}", intRowTotal + 1))
            End While
        End Sub


#End Region

    End Class
End Namespace
